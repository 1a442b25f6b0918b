' Wraps a flight-simulator connection behind one class and picks the backend from the version
' string given to the constructor. "FSX" drives a SimConnect wrapper: DraroFenSimConnect2 is tried
' first and DraroFenSimConnect1 is the fallback. "FS9" drives the CalleLor FSUIPC wrapper.
' Outgoing calls fan out to whichever wrapper fields are not Nothing, and data events coming back
' from any backend are copied into the shared Sim_Structs types and raised again as this class's
' own events. Callers construct the class, call FSConnect before any send or request, and call
' FSClose to release the backend.
Imports WorldData.Weather
Imports PeldaTo
Imports DraroFenSimConnect1
Imports DraroFenSimConnect2
Imports CalleLor

Public Class Sim_Main

#Region "variables"
    ''' <summary>
    ''' Only "FSX" and "FS9" are matched by the Select Case methods, so any other value makes them
    ''' do nothing. Methods written as If mFSVersion = "FSX" ... Else send every other value,
    ''' including unknown ones, to mFSUIPC.
    ''' </summary>
    Private mFSVersion As String
    Private mLoggingPath As String


    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever instance is assigned.
    ''' Assigning Nothing detaches them, which FSClose and the fallback in FSInstantiate rely on.
    ''' </summary>
    Private WithEvents mSimConnect1 As DraroFenSimConnect1.SimConnect_Main
    Private WithEvents mSimConnect2 As DraroFenSimConnect2.SimConnect_Main


    ''' <summary>
    ''' Written by the ambient handlers and read by SmoothWindLayer when it compares the nearest
    ''' layer's wind with what the sim currently reports.
    ''' </summary>
    Private currAmbWindSpd As Integer
    Private currAmbWindDir As Integer
    ''' <summary>
    ''' Created lazily by FSConnect for FS9 and reused until FSClose sets it back to Nothing.
    ''' Methods that call it without a null check need FSConnect to have run first.
    ''' </summary>
    Private WithEvents mFSUIPC As CalleLor.FSUIPC_Main
    ''' <summary>
    ''' Changed only by the simConnected handlers of any backend. FSConnect logs it but never sets
    ''' it.
    ''' </summary>
    Private mConnected As Boolean
    Private mFsTrueHeading As Integer
    Public ResetVirtual As Boolean = False
    Public ResetFlag As Boolean = False
    ''' <summary>
    ''' Set to "FSX SP1" only when the SimConnect2 wrapper is created. The SimConnect1 fallback
    ''' leaves whatever value it had before.
    ''' </summary>
    Public SimConnectVersion As String = Nothing
    ''' <summary>
    ''' These DWC and DVC values and their two Enabled flags are read on every FSX call to
    ''' SendWeatherToFS and passed into Sim_Encoding.EncodeforFSX, so callers must set them before
    ''' sending weather.
    ''' </summary>
    Public FSXDWCDir As Integer
    Public FSXDWCSpeed As Integer
    Public FSXDWCTemp As Single
    Public FSXDWCBaroQNH As Single
    Public FSXDVCVis As Single
    Public FSXDWCEnabled As Boolean = False
    Public FSXDVCEnabled As Boolean = False

    ''' <summary>
    ''' Public events consumers subscribe to. Each one is raised by the backend handlers in the last
    ''' two regions after their data has been copied into Sim_Structs types.
    ''' </summary>
    Public Event simConnected(ByVal value As Boolean)
    Public Event simCrashed()
    Public Event LocationChanged()
    Public Event SimIsRunning(ByVal Value As Boolean)
    Public Event sendGeneralMessage(ByVal value As String)
    Public Event sendGeneralData(ByVal value As Sim_Structs.Struct1)
    Public Event sendLightsData(ByVal value As Sim_Structs.Struct2)
    Public Event sendInstrumentData(ByVal value As Sim_Structs.Struct3)
    Public Event sendEngineData(ByVal value As Sim_Structs.Struct4)
    Public Event sendEnvironmentData(ByVal value As Sim_Structs.Struct5)
    Public Event sendControlsData(ByVal value As Sim_Structs.Struct6)
    Public Event sendPayloadData(ByVal value As Sim_Structs.Struct7)
    Public Event sendCofGData(ByVal value As Sim_Structs.Struct8)
    Public Event sendCommsData(ByVal value As Sim_Structs.Struct9)
    Public Event sendWeatherData(ByVal value As Sim_Structs.StructWeather)
    Public Event sendLocalACData(ByVal value As Sim_Structs.Struct11)
    Public Event FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String)

#End Region

#Region "setup sims"

    'this will create and maintain the connection to FS
    Private instantiated As Boolean = False

    ''' <summary>
    ''' Only stores the version selector and the logging path. No backend object exists until
    ''' FSConnect or FSInstantiate runs.
    ''' </summary>
    Public Sub New(ByVal fsVersion As String, ByVal loggingPath As String)
        mFSVersion = fsVersion
        mLoggingPath = loggingPath
    End Sub

    ''' <summary>
    ''' For FSX, creates the wrappers once and then passes the three flags to connect on each
    ''' non-null wrapper. For FS9, creates the FSUIPC wrapper if needed and passes only
    ''' manualReceive, so the custom-mode and aircraft-event flags have no effect there.
    ''' </summary>
    Public Sub FSConnect(ByVal CustomModeReq As Boolean, ByVal manualReceive As Boolean, _
                         ByVal mapAircraftClientEvents As Boolean, Optional ByVal SP1Force As Boolean = False)
        Dim modeCustom As Boolean
        Select Case mFSVersion
            Case "FSX"

                modeCustom = False
                ' Logs the state before and after connecting to timestamps.txt. The second log
                ' shows whatever mConnected the simConnected handlers have set by then.
                DraroFen_Logging.LogMessage(mLoggingPath, "Value of instantiated is = " & instantiated.ToString & _
                                        " value of connected is = " & mConnected.ToString, "timestamps.txt", False, True)
                ' The instantiated flag stops repeated FSConnect calls from building new wrappers.
                ' It goes back to False only in FSClose or when both creation attempts in
                ' FSInstantiate fail.
                If instantiated = False Then
                    FSInstantiate(SP1Force)
                End If
                ' If FSInstantiate failed, both fields are Nothing, so no connect call is made and
                ' no exception reaches the caller.
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.connect(CustomModeReq, manualReceive, mapAircraftClientEvents)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.connect(CustomModeReq, manualReceive, mapAircraftClientEvents)
                End If


                DraroFen_Logging.LogMessage(mLoggingPath, "Outcome of connect statement is that value of instantiated is = " & instantiated.ToString & _
                                        " value of connected is = " & mConnected.ToString, "timestamps.txt", False, True)

            Case "FS9"
                If mFSUIPC Is Nothing Then mFSUIPC = New CalleLor.FSUIPC_Main(mLoggingPath)
                mFSUIPC.Connect(manualReceive)
        End Select
    End Sub

    ''' <summary>
    ''' Tries the SimConnect2 wrapper first. Any exception, including the forced one, falls through
    ''' to the SimConnect1 wrapper. If that also throws, both fields are cleared, instantiated is
    ''' left False and a modal message box is shown on the calling thread.
    ''' </summary>
    Public Sub FSInstantiate(Optional ByVal SP1Force As Boolean = False)
        Try
            ' SP1Force throws on purpose so the fallback path can be run without a real failure.
            If SP1Force = True Then Throw New Exception("Forced Throw of SP1 for testing")
            ' An existing SimConnect2 instance is kept rather than replaced, so a repeated call
            ' reuses it.
            If mSimConnect2 Is Nothing Then mSimConnect2 = New DraroFenSimConnect2.SimConnect_Main(mLoggingPath)
            SimConnectVersion = "FSX SP1"
            DraroFen_Logging.LogMessage(mLoggingPath, "Created SimConnect2 ", "Timestamps.txt", True, True)
            instantiated = True
        Catch ex As Exception
            'try simconnect 1

            Try
                ' Cleared so the fan-out methods address only the SimConnect1 wrapper after a
                ' fallback.
                mSimConnect2 = Nothing
                mSimConnect1 = New DraroFenSimConnect1.SimConnect_Main(mLoggingPath)

                DraroFen_Logging.LogMessage(mLoggingPath, "Fall back Created SimConnect1 ", "Timestamps.txt", True, True)
                instantiated = True
            Catch exx As Exception
                ' Leaving instantiated False makes the next FSConnect try to create the wrappers
                ' again.
                instantiated = False
                mSimConnect1 = Nothing
                mSimConnect2 = Nothing
                MsgBox("Failure to connect to FSX, try re-installing SimConnect")
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Closes each existing backend and drops the reference. That also detaches its WithEvents
    ''' handlers. Resetting instantiated makes the next FSConnect build fresh SimConnect wrappers.
    ''' The FSUIPC KillFSUIPC handler calls this too.
    ''' </summary>
    Public Sub FSClose()
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.closeConnection()
                    mSimConnect1 = Nothing
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.closeConnection()
                    mSimConnect2 = Nothing
                End If

                instantiated = False


            Case "FS9"
                If mFSUIPC IsNot Nothing Then
                    mFSUIPC.FSUIPC_Close()
                    mFSUIPC = Nothing
                End If

        End Select
    End Sub
#End Region

#Region "General sim send functions"
    ''' <summary>
    ''' Shows the fan-out pattern used throughout: for FSX both SimConnect fields are checked and
    ''' each non-null one is called; otherwise the call goes to mFSUIPC with no null check.
    ''' </summary>
    Public Sub SendScrollMessage(ByVal value As String)
        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.SendScrollMessage(value)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.SendScrollMessage(value)
            End If
        Else
            mFSUIPC.SendScrollMessage(value)
        End If
    End Sub

    Public Sub SendPrintMessage(ByVal value As String)

        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.SendPrintMessage(value)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.SendPrintMessage(value)
            End If
        Else
            ' On the non-FSX path, print messages go through the FSUIPC scroll-message call,
            ' because the wrapper is not given a separate print call here.
            mFSUIPC.SendScrollMessage(value)
        End If
    End Sub

    ''' <summary>
    ''' The weather requests are made only for FSX; on FS9 the call returns without doing anything.
    ''' </summary>
    Public Sub RequestWeather(ByVal ICAO As String)
        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.RequestWx(ICAO)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.RequestWx(ICAO)
            End If
        End If
    End Sub

    Public Sub RequestWeather(ByVal lat As Single, ByVal lon As Single)
        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.RequestWx(lat, lon)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.RequestWx(lat, lon)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pulls pending messages from the backend on the caller's thread. For FS9 it maps to FSUIPC
    ''' Receive. SmoothWindLayer calls the SimConnect version so the ambient reply is handled before
    ''' it reads the wind fields.
    ''' </summary>
    Public Sub MaualReceive()
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.MaualReceive()
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.MaualReceive()
                End If
            Case "FS9"
                If mFSUIPC IsNot Nothing Then
                    mFSUIPC.Receive()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The FS9 branch calls mFSUIPC without a null check. The SimConnect and FSUIPC sendLocalAC
    ''' handlers below raise sendLocalACData.
    ''' </summary>
    Public Sub GetAircraft()
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.Request_LocalAC()
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.Request_LocalAC()
                End If
            Case "FS9"
                mFSUIPC.Request_LocalAC()
        End Select

    End Sub

    ''' <summary>
    ''' FSUIPC-only call with no version or null check, so it needs an FS9 connection to exist.
    ''' </summary>
    Public Sub SendRepeatWeather(ByVal id As String)
        mFSUIPC.SendRepeatWeather(id)
    End Sub

    ''' <summary>
    ''' Sends an already encoded weather string straight to the SimConnect wrappers without
    ''' Sim_Encoding. A Nothing string is skipped. Under FS9 both SimConnect fields are Nothing, so
    ''' nothing is sent.
    ''' </summary>
    Public Sub SendDebugStringtoFS(ByVal encodedstring As String, ByVal seconds As Integer)
        If encodedstring IsNot Nothing Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.SendWeather(encodedstring, seconds)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.SendWeather(encodedstring, seconds)
            End If
        End If
    End Sub

    'used to pass weather to the assorted simulators

    Public Sub SendWeatherToFS(ByVal WxData As WorldData.Weather.WeatherType, _
        ByVal elev As Integer, _
        ByVal MaximumUpperVisibilitySM As Integer, _
        ByVal SendGlobal As Boolean, _
        ByVal DisableWindsAloft As Boolean, _
        ByVal ICAOIsCloseToEye As Boolean, _
        ByVal closestStation As String, _
        ByVal aircraftAlt As Integer, _
         Optional ByVal Seconds As Integer = 0, _
          Optional ByVal MagVar As Single = 0, _
        Optional ByVal DisableHaze As Boolean = False, _
        Optional ByVal currAltitude As Integer = 0, _
        Optional ByVal overridesing As Single = 0, _
        Optional ByVal AppDataPath As String = Nothing, Optional ByVal windlockoption As Boolean = False, _
        Optional ByVal lockwinddir As Integer = 0, Optional ByVal lockwindspeed As Integer = 0)
        ' FSX: optionally adjusts clouds, encodes everything into one string and sends it with
        ' Seconds to each SimConnect wrapper. FS9: encodes into an FSUIPC Store_Type, which uses
        ' MagVar but not Seconds, currAltitude or the DWC/DVC fields.
        Select Case mFSVersion
            Case "FSX"
                ' When haze is disabled, a cloud with TypeCloud 1 and Coverage 8 is lowered to
                ' Coverage 7 before encoding. For example, clouds (1,8), (2,8) and (1,6) become
                ' (1,7), (2,8) and (1,6). The change is made inside WxData.Clouds.
                If WxData.Clouds IsNot Nothing And DisableHaze = True Then
                    Dim i As Integer
                    ' UBound gives the last index of the Clouds array, so the loop visits every
                    ' element.
                    For i = 0 To UBound(WxData.Clouds)
                        If WxData.Clouds(i).TypeCloud = 1 And WxData.Clouds(i).Coverage = 8 Then
                            WxData.Clouds(i).Coverage = 7
                        End If
                    Next

                End If
                Dim overC As Boolean = False
                ' The Single override value becomes a flag: 1 or less gives False, and anything
                ' above 1, such as 1.5, gives True.
                If overridesing > 1 Then
                    overC = True
                End If


                Dim encodedstring As String
                encodedstring = Sim_Encoding.EncodeforFSX(WxData, elev, MaximumUpperVisibilitySM, SendGlobal, DisableWindsAloft, ICAOIsCloseToEye, _
                                             FSXDWCEnabled, FSXDWCDir, FSXDWCSpeed, FSXDWCTemp, FSXDWCBaroQNH, _
                                             FSXDVCEnabled, FSXDVCVis, currAltitude, overC, windlockoption, lockwinddir, lockwindspeed)
                Try

                    ' A Nothing result from the encoder means nothing is sent to either wrapper.
                    If encodedstring IsNot Nothing Then
                        If mSimConnect1 IsNot Nothing Then
                            mSimConnect1.SendWeather(encodedstring, Seconds)
                        End If
                        If mSimConnect2 IsNot Nothing Then
                            mSimConnect2.SendWeather(encodedstring, Seconds)
                        End If
                    End If
                Catch ex As Exception

                    If mSimConnect1 IsNot Nothing Then
                        mSimConnect1.closeConnection()
                    End If
                    If mSimConnect2 IsNot Nothing Then
                        mSimConnect2.closeConnection()
                    End If

                End Try
            Case "FS9"
                Dim storedata As CalleLor.FSUIPC_Structs.Store_Type
                ' Haze on FS9 is handled by passing DisableHaze to the encoder, not by the
                ' cloud-coverage change used for FSX. mFSUIPC must already exist.
                storedata = Sim_Encoding.EncodeforFS9(WxData, SendGlobal, elev, MagVar, DisableHaze, windlockoption, lockwinddir, lockwindspeed)
                mFSUIPC.SendWeather(storedata)
        End Select
    End Sub

    ''' <summary>
    ''' Asks the sim for ambient wind, waits, pulls the reply, then picks the layer whose
    ''' aircraftAlt minus AltitudeFT is smallest as a signed value. For example, at 5000 with layers
    ''' at 3000, 6000 and 9000 the differences are 2000, -1000 and -4000, so index 2 is chosen. It
    ''' then compares that layer's direction and speed with the ambient values. WxData is returned
    ''' as received.
    ''' </summary>
    Private Function SmoothWindLayer(ByVal WxData As WorldData.Weather.WeatherType, ByVal aircraftAlt As Integer) As WorldData.Weather.WeatherType
        'in a features release this should be addressed, unfortunately,
        'this should probably be addressed for all three levels of wx, injections into textures look like a fruitful way of fixing this
        'the smooth layer must be accessed via a request, lower case, this has a subsequent receive
        Dim mindiff, i, nearleveldiff As Integer
        Dim nearlevel As Integer
        ' A layer is taken only if its difference is at most 10000. If none is, nearlevel stays at
        ' its default of 0.
        mindiff = 10000
        If mSimConnect1 IsNot Nothing Then
            mSimConnect1.Request_Ambient()
        End If
        If mSimConnect2 IsNot Nothing Then
            mSimConnect2.Request_Ambient()
        End If

        ' Blocks the calling thread for 500 ms so the ambient reply can arrive before MaualReceive
        ' dispatches it to the sendAmbient handlers, which fill currAmbWindDir and currAmbWindSpd.
        Threading.Thread.Sleep(500)
        If mSimConnect1 IsNot Nothing Then
            mSimConnect1.MaualReceive()
        End If
        If mSimConnect2 IsNot Nothing Then
            mSimConnect2.MaualReceive()
        End If
        ' The Integer length is converted to Boolean, so any non-zero count enters the loop.
        If WxData.Layers.Length Then
            For i = 0 To WxData.Layers.Length - 1
                nearleveldiff = aircraftAlt - WxData.Layers(i).AltitudeFT
                If nearleveldiff <= mindiff Then
                    mindiff = nearleveldiff
                    nearlevel = i
                End If
            Next

        End If

        If WxData.Layers(nearlevel).DirectionT - currAmbWindDir > 10 Then

        End If
        If WxData.Layers(nearlevel).SpeedKT - currAmbWindSpd > 5 Then

        End If


        Return WxData

    End Function

    ''' <summary>
    ''' Only the FSUIPC backend has this call. With no FSUIPC connection it does nothing.
    ''' </summary>
    Public Sub SendActivate()
        If mFSUIPC IsNot Nothing Then
            mFSUIPC.SendActivate()
        End If

    End Sub

#End Region

#Region "logging requests"
    ''' <summary>
    ''' The METAR requests are forwarded only for FSX. The FS9 case is empty.
    ''' </summary>
    Public Sub GetMETAR(ByVal ICAO As String)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.GetMETAR(ICAO)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.GetMETAR(ICAO)
                End If

            Case "FS9"
        End Select
    End Sub

    Public Sub GetMETAR(ByVal latitude As Single, ByVal longitude As Single)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.GetMETAR(latitude, longitude)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.GetMETAR(latitude, longitude)
                End If

            Case "FS9"
        End Select

    End Sub
#End Region

#Region "clear weather"
    ''' <summary>
    ''' Clears weather for the given stations on the SimConnect wrappers only, whatever the version
    ''' string is.
    ''' </summary>
    Public Sub ClearWx(ByVal StationList() As String, ByVal dynrate As Integer)

        If mSimConnect1 IsNot Nothing Then
            mSimConnect1.ClearWx(StationList, dynrate)
        End If

        If mSimConnect2 IsNot Nothing Then
            mSimConnect2.ClearWx(StationList, dynrate)
        End If


    End Sub

    ''' <summary>
    ''' The FSUIPC overload sends dynrate together with the same constant 8580 that SetDynamicRate
    ''' passes for FS9.
    ''' </summary>
    Public Sub ClearWx(ByVal dynrate As Integer, ByVal signature As Integer)
        mFSUIPC.SendClearWeather(dynrate, 8580)
    End Sub

#End Region

#Region "set modes"

    ''' <summary>
    ''' Weather mode changes reach only the SimConnect wrappers. FS9 has an empty case in each of
    ''' the mode methods.
    ''' </summary>
    Public Sub SetModeCustom()
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.SetModeCustom()
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.SetModeCustom()
                End If

            Case "FS9"
        End Select

    End Sub

    Public Sub SetModeTheme(ByVal name As String)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.SetModeTheme(name)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.SetModeTheme(name)
                End If
            Case "FS9"
        End Select
    End Sub

    Public Sub SetModeGlobal()
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.SetModeGlobal()
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.SetModeGlobal()
                End If

            Case "FS9"
        End Select
    End Sub

    Public Sub SetModeServer()
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.SetModeServer()
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.SetModeServer()
                End If

            Case "FS9"
        End Select
    End Sub

    ''' <summary>
    ''' FSX passes the rate to each SimConnect wrapper. FS9 sends it through FSUIPC SendDynamics
    ''' with the constant used by ClearWx.
    ''' </summary>
    Public Sub SetDynamicRate(ByVal dynrate As Integer)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.SetDynamicRate(dynrate)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.SetDynamicRate(dynrate)
                End If
            Case "FS9"
                mFSUIPC.SendDynamics(dynrate, 8580)
        End Select

    End Sub

#End Region

#Region "create and delete stations"
    ''' <summary>
    ''' Weather stations are created and deleted only through SimConnect. FS9 is a no-op.
    ''' </summary>
    Public Sub CreateStation(ByVal icaoid As String, ByVal name As String, _
                             ByVal lat As Single, ByVal lon As Single, ByVal alt As Single)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.CreateStation(icaoid, name, lat, lon, alt)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.CreateStation(icaoid, name, lat, lon, alt)
                End If
            Case "FS9"
        End Select
    End Sub

    Public Sub DeleteStation(ByVal icaoid As String)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.DeleteStation(icaoid)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.DeleteStation(icaoid)
                End If
            Case "FS9"
        End Select
    End Sub

#End Region

#Region "Send Misc items to FS"
    ''' <summary>
    ''' Each backend declares its own Struct10 type, so a separate local is built for each one. Only
    ''' RotationZ is set, and every other member keeps its default value.
    ''' </summary>
    Public Sub SendRotation(ByVal Rot As Double)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    Dim value As DraroFenSimConnect1.SimConnectStructs.Struct10
                    value.RotationZ = Rot
                    mSimConnect1.SendRotation(value)
                End If
                If mSimConnect2 IsNot Nothing Then
                    Dim value As DraroFenSimConnect2.SimConnectStructs.Struct10
                    value.RotationZ = Rot
                    mSimConnect2.SendRotation(value)
                End If
            Case "FS9"
                Dim value As CalleLor.FSUIPC_Structs.Struct10
                value.RotationZ = Rot
                mFSUIPC.SendRotation(value)
        End Select
    End Sub

    ''' <summary>
    ''' The optional string value is passed only to FSUIPC. The SimConnect wrappers receive the
    ''' event id alone.
    ''' </summary>
    Public Sub FSSendEvents(ByVal eventid As Integer, Optional ByVal value As String = Nothing)
        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.SendEvents(eventid)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.SendEvents(eventid)
            End If

        Else
            mFSUIPC.SendEvents(eventid, value)
        End If
    End Sub
    ''' <summary>
    ''' SimConnect receives the full thermal description with range, decay and position. FSUIPC
    ''' receives only the fpm rate.
    ''' </summary>
    Public Sub SendThermaltoFS(ByVal fpm As Integer, ByVal basealt As Integer, ByVal upperalt As Integer, ByVal range As Single, ByVal decay As Single, ByVal lat As Single, ByVal lon As Single)
        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.SendThermaltoFS(fpm, basealt, upperalt, range, decay, lat, lon)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.SendThermaltoFS(fpm, basealt, upperalt, range, decay, lat, lon)
            End If
        Else
            mFSUIPC.SendThermaltoFS(fpm)
        End If
    End Sub
    ''' <summary>
    ''' Only the non-FSX path forwards wind direction and speed. For FSX the equivalent data goes
    ''' through SendDWCData or the DWC fields used by SendWeatherToFS.
    ''' </summary>
    Public Sub SendDWC(ByVal dir As Integer, ByVal speed As Integer)
        If mFSVersion = "FSX" Then
        Else
            mFSUIPC.SendDWC(dir, speed)
        End If

    End Sub

    ''' <summary>
    ''' No version or null check, so this needs mFSUIPC to exist.
    ''' </summary>
    Public Sub SendDVC(ByVal vis As Single)
        mFSUIPC.SendDVC(vis)
    End Sub


    ''' <summary>
    ''' Unlike the other If-based senders this one checks for "FS9" explicitly, so an unknown
    ''' version sends nothing.
    ''' </summary>
    Public Sub SendTime(ByVal seconds As Integer)
        If mFSVersion = "FSX" Then
            If mSimConnect1 IsNot Nothing Then
                mSimConnect1.SendTime(seconds)
            End If
            If mSimConnect2 IsNot Nothing Then
                mSimConnect2.SendTime(seconds)
            End If

        ElseIf mFSVersion = "FS9" Then
            mFSUIPC.SendTime(seconds)
        End If


    End Sub

    ''' <summary>
    ''' Forwards wind data only to the SimConnect wrappers. FS9 has an empty case.
    ''' </summary>
    Public Sub SendDWCData(ByVal dir As Integer, ByVal speed As Integer)
        Select Case mFSVersion
            Case "FSX"
                If mSimConnect1 IsNot Nothing Then
                    mSimConnect1.SendExternalDWCData(dir, speed)
                End If
                If mSimConnect2 IsNot Nothing Then
                    mSimConnect2.SendExternalDWCData(dir, speed)
                End If

            Case "FS9"

        End Select

    End Sub
#End Region

#Region "SimConnectEvents"

    ''' <summary>
    ''' Each SimConnect event has two typed handlers, one per wrapper, that both call a Common
    ''' method taking Object. That method reads members by late binding, so one body serves both
    ''' struct types; a missing member shows up only at run time as an exception.
    ''' </summary>
    Private Sub mSimConnect1_sendAmbient(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct12) Handles mSimConnect1.sendAmbient
        mSimConnect_sendAmbient_Common(value)
    End Sub

    Private Sub mSimConnect2_sendAmbient(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct12) Handles mSimConnect2.sendAmbient
        mSimConnect_sendAmbient_Common(value)
    End Sub

    ''' <summary>
    ''' Stores the latest ambient wind for SmoothWindLayer. No event is raised to consumers.
    ''' </summary>
    Private Sub mSimConnect_sendAmbient_Common(ByVal value As Object)
        currAmbWindDir = value.AmbientWindDir
        currAmbWindSpd = value.AmbientWindSpd
    End Sub

    Private Sub mSimConnect1_sendGeneralData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct1) Handles mSimConnect1.sendGeneralData
        mSimConnect_sendGeneralData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendGeneralData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct1) Handles mSimConnect2.sendGeneralData
        mSimConnect_sendGeneralData_Common(value)
    End Sub

    ''' <summary>
    ''' Copies the general block into Sim_Structs.Struct1. simPaused is not read from SimConnect
    ''' here, so it keeps its default value; only the FSUIPC handler fills it.
    ''' </summary>
    Private Sub mSimConnect_sendGeneralData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct1
        data.exitPctOpen = value.exitPctOpen
        data.gForce = value.GForce
        data.title = value.title
        data.electronics = value.electronics
        data.avionics = value.avionics
        data.numStations = value.numStations
        data.weight = value.weight
        data.ATCID = value.ATCID
        data.simdatetime_day = value.simdatetime_day
        data.simdatetime_month = value.simdatetime_month
        data.simdatetime_year = value.simdatetime_year
        data.simdatetime_time = value.simdatetime_time
        RaiseEvent sendGeneralData(data)
    End Sub

    Private Sub mSimConnect1_sendLightingData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct2) Handles mSimConnect1.sendLightingData
        mSimConnect_sendLightingData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendLightingData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct2) Handles mSimConnect2.sendLightingData
        mSimConnect_sendLightingData_Common(value)
    End Sub

    ''' <summary>
    ''' Member names on the source differ in places, such as lightsstates and recognition. Visual
    ''' Basic late binding matches names without regard to case.
    ''' </summary>
    Private Sub mSimConnect_sendLightingData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct2
        data.beaconOn = value.beaconOn
        data.cabinOn = value.cabinOn
        data.landingOn = value.landingOn
        data.lightsStates = value.lightsstates
        data.logoOn = value.logoOn
        data.navOn = value.navOn
        data.panelOn = value.panelOn
        data.recognitionOn = value.recognition
        data.strobeOn = value.strobeOn
        data.taxiOn = value.taxiOn
        data.wingOn = value.wingOn
        RaiseEvent sendLightsData(data)

    End Sub

    Private Sub mSimConnect1_sendInstrumentData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct3) Handles mSimConnect1.sendInstrumentData
        mSimConnect_sendInstrumentData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendInstrumentData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct3) Handles mSimConnect2.sendInstrumentData
        mSimConnect_sendInstrumentData_Common(value)
    End Sub

    ''' <summary>
    ''' Instrument fields are copied one to one into Sim_Structs.Struct3 before sendInstrumentData
    ''' is raised.
    ''' </summary>
    Private Sub mSimConnect_sendInstrumentData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct3
        data.groundSpeed = value.groundSpeed
        data.airspeedTrue = value.airspeedTrue
        data.airspeedIndicated = value.airspeedIndicated
        data.simOnGround = value.simOnGround
        data.indicatedAltitude = value.indicatedAltitude
        data.overspeedWarning = value.overspeedWarning
        data.ParkingBrake = value.ParkingBrake
        data.stallWarning = value.stallWarning
        data.verticalSpeed = value.verticalSpeed
        RaiseEvent sendInstrumentData(data)
    End Sub


    Private Sub mSimConnect1_sendEngineData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct4) Handles mSimConnect1.sendEngineData
        mSimConnect_sendEngineData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendEngineData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct4) Handles mSimConnect2.sendEngineData
        mSimConnect_sendEngineData_Common(value)
    End Sub

    ''' <summary>
    ''' Copies the fixed four engine slots and their hydraulic and throttle values, whatever
    ''' numEngines reports.
    ''' </summary>
    Private Sub mSimConnect_sendEngineData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct4
        data.engineType = value.engineType
        data.numEngines = value.numEngines
        data.engine1Running = value.engine1Running
        data.engine2Running = value.engine2Running
        data.engine3Running = value.engine3Running
        data.engine4Running = value.engine4Running
        data.hydraulic1pressure = value.hydraulic1pressure
        data.hydraulic2pressure = value.hydraulic2pressure
        data.hydraulic3pressure = value.hydraulic3pressure
        data.hydraulic4pressure = value.hydraulic4pressure
        data.engineThrottleLeverPosn1 = value.engineThrottleLeverPosn1
        data.engineThrottleLeverPosn2 = value.engineThrottleLeverPosn2
        data.engineThrottleLeverPosn3 = value.engineThrottleLeverPosn3
        data.engineThrottleLeverPosn4 = value.engineThrottleLeverPosn4
        RaiseEvent sendEngineData(data)

    End Sub

    Private Sub mSimConnect1_sendEnvironmentData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct5) Handles mSimConnect1.sendEnvironmentData
        mSimConnect_sendEnvironmentData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendEnvironmentData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct5) Handles mSimConnect2.sendEnvironmentData
        mSimConnect_sendEnvironmentData_Common(value)
    End Sub

    ''' <summary>
    ''' Besides the shared fields, the SimConnect path also fills groundaltitude, incloud and
    ''' ambtemperature, which the FSUIPC environment handler leaves at their defaults.
    ''' </summary>
    Private Sub mSimConnect_sendEnvironmentData_Common(value As Object)
        Dim data As Sim_Structs.Struct5
        data.altitude = value.altitude
        data.altitudeAboveGround = value.altitudeAboveGround
        data.bank = value.bank
        data.heading = value.heading
        data.latitude = value.latitude
        data.longitude = value.longitude
        data.magVar = value.magVar
        data.pitch = value.pitch
        data.timeOfDay = value.timeOfDay
        data.windDirection = value.windDirection
        data.windSpeed = value.windSpeed
        data.groundaltitude = value.groundaltitude
        data.trueheading = value.trueheading
        data.incloud = value.incloud
        data.ambtemperature = value.ambtemperature
        RaiseEvent sendEnvironmentData(data)
    End Sub

    Private Sub mSimConnect1_sendControlData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct6) Handles mSimConnect1.sendControlData
        mSimConnect_sendControlData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendControlData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct6) Handles mSimConnect2.sendControlData
        mSimConnect_sendControlData_Common(value)
    End Sub

    ''' <summary>
    ''' Control-surface and gear data are copied as-is into Sim_Structs.Struct6 and raised as
    ''' sendControlsData.
    ''' </summary>
    Private Sub mSimConnect_sendControlData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct6
        data.brakePosition = value.brakePosition
        data.flapsAvailable = value.flapsAvailable
        data.flapsPosn = value.flapsPosn
        data.gearPosn = value.gearPosn
        data.gearRetractable = value.gearRetractable
        data.numFlapSettings = value.numFlapSettings
        data.aileronDeflection = value.aileronDeflection
        data.rudderDeflection = value.rudderDeflection
        data.elevatorDeflection = value.elevatorDeflection
        RaiseEvent sendControlsData(data)

    End Sub

    Private Sub mSimConnect1_sendCofGData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct8) Handles mSimConnect1.sendCofGData
        mSimConnect_sendCofGData(value)
    End Sub

    Private Sub mSimConnect2_sendCofGData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct8) Handles mSimConnect2.sendCofGData
        mSimConnect_sendCofGData(value)
    End Sub

    ''' <summary>
    ''' SimConnect supplies both the longitudinal and the lateral values. The FSUIPC handler sets
    ''' the lateral one to 0.
    ''' </summary>
    Private Sub mSimConnect_sendCofGData(ByVal value As Object)
        Dim data As Sim_Structs.Struct8
        data.CofGPerc = value.CofGPerc
        data.CofGPercLat = value.CofGPercLat
        RaiseEvent sendCofGData(data)
    End Sub

    Private Sub mSimConnect1_sendCommsData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct9) Handles mSimConnect1.sendCommsData
        mSimConnect_sendCommsData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendCommsData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct9) Handles mSimConnect2.sendCommsData
        mSimConnect_sendCommsData_Common(value)
    End Sub

    ''' <summary>
    ''' Both COM radios' frequency, status and transmit fields, plus comreceiveall, are copied and
    ''' then raised as sendCommsData.
    ''' </summary>
    Private Sub mSimConnect_sendCommsData_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct9
        data.com1frequency = value.com1frequency
        data.com1status = value.com1status
        data.com1transmit = value.com1transmit
        data.com2frequency = value.com2frequency
        data.com2status = value.com2status
        data.com2transmit = value.com2transmit
        data.comreceiveall = value.comreceiveall
        RaiseEvent sendCommsData(data)
    End Sub


    ''' <summary>
    ''' One handler serves both SimConnect wrappers and passes their text messages on as
    ''' sendGeneralMessage.
    ''' </summary>
    Private Sub mSimConnect_sendSimconnectMessage(ByVal value As String) Handles mSimConnect2.sendSimconnectMessage, mSimConnect1.sendSimconnectMessage
        RaiseEvent sendGeneralMessage(value)
    End Sub

    Private Sub mSimConnect1_sendWeatherData(ByVal value As DraroFenSimConnect1.SimConnectStructs.StructWeather) Handles mSimConnect1.sendWeatherData
        mSimConnect_sendWeatherData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendWeatherData(ByVal value As DraroFenSimConnect2.SimConnectStructs.StructWeather) Handles mSimConnect2.sendWeatherData
        mSimConnect_sendWeatherData_Common(value)
    End Sub

    ''' <summary>
    ''' Assigning Nothing resets every member to its default value, so METAR_Str is the only field
    ''' consumers see set.
    ''' </summary>
    Private Sub mSimConnect_sendWeatherData_Common(ByVal value As Object)
        Dim data As Sim_Structs.StructWeather
        data = Nothing

        data.METAR_Str = value.METAR_Str

        RaiseEvent sendWeatherData(data)
    End Sub

    Private Sub mSimConnect1_sendPayloadData(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct7) Handles mSimConnect1.sendPayloadData
        mSimConnect_sendPayloadData_Common(value)
    End Sub

    Private Sub mSimConnect2_sendPayloadData(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct7) Handles mSimConnect2.sendPayloadData
        mSimConnect_sendPayloadData_Common(value)
    End Sub

    ''' <summary>
    ''' Copies 61 payload station weights, numbered 00 to 60, after resetting the structure to
    ''' defaults with Nothing.
    ''' </summary>
    Private Sub mSimConnect_sendPayloadData_Common(value As Object)
        Dim data As Sim_Structs.Struct7
        data = Nothing


        data.payloadStationweight00 = value.payloadstationweight00
        data.payloadStationweight01 = value.payloadstationweight01
        data.payloadStationweight02 = value.payloadstationweight02
        data.payloadStationweight03 = value.payloadstationweight03
        data.payloadStationweight04 = value.payloadstationweight04
        data.payloadStationweight05 = value.payloadstationweight05
        data.payloadStationweight06 = value.payloadstationweight06
        data.payloadStationweight07 = value.payloadstationweight07
        data.payloadStationweight08 = value.payloadstationweight08
        data.payloadStationweight09 = value.payloadstationweight09
        data.payloadStationweight10 = value.payloadstationweight10
        data.payloadStationweight11 = value.payloadstationweight11
        data.payloadStationweight12 = value.payloadstationweight12
        data.payloadStationweight13 = value.payloadstationweight13
        data.payloadStationweight14 = value.payloadstationweight14
        data.payloadStationweight15 = value.payloadstationweight15
        data.payloadStationweight16 = value.payloadstationweight16
        data.payloadStationweight17 = value.payloadstationweight17
        data.payloadStationweight18 = value.payloadstationweight18
        data.payloadStationweight19 = value.payloadstationweight19
        data.payloadStationweight20 = value.payloadstationweight20
        data.payloadStationweight21 = value.payloadstationweight21
        data.payloadStationweight22 = value.payloadstationweight22
        data.payloadStationweight23 = value.payloadstationweight23
        data.payloadStationweight24 = value.payloadstationweight24
        data.payloadStationweight25 = value.payloadstationweight25
        data.payloadStationweight26 = value.payloadstationweight26
        data.payloadStationweight27 = value.payloadstationweight27
        data.payloadStationweight28 = value.payloadstationweight28
        data.payloadStationweight29 = value.payloadstationweight29
        data.payloadStationweight30 = value.payloadstationweight30
        data.payloadStationweight31 = value.payloadstationweight31
        data.payloadStationweight32 = value.payloadstationweight32
        data.payloadStationweight33 = value.payloadstationweight33
        data.payloadStationweight34 = value.payloadstationweight34
        data.payloadStationweight35 = value.payloadstationweight35
        data.payloadStationweight36 = value.payloadstationweight36
        data.payloadStationweight37 = value.payloadstationweight37
        data.payloadStationweight38 = value.payloadstationweight38
        data.payloadStationweight39 = value.payloadstationweight39
        data.payloadStationweight40 = value.payloadstationweight40
        data.payloadStationweight41 = value.payloadstationweight41
        data.payloadStationweight42 = value.payloadstationweight42
        data.payloadStationweight43 = value.payloadstationweight43
        data.payloadStationweight44 = value.payloadstationweight44
        data.payloadStationweight45 = value.payloadstationweight45
        data.payloadStationweight46 = value.payloadstationweight46
        data.payloadStationweight47 = value.payloadstationweight47
        data.payloadStationweight48 = value.payloadstationweight48
        data.payloadStationweight49 = value.payloadstationweight49
        data.payloadStationweight50 = value.payloadstationweight50
        data.payloadStationweight51 = value.payloadstationweight51
        data.payloadStationweight52 = value.payloadstationweight52
        data.payloadStationweight53 = value.payloadstationweight53
        data.payloadStationweight54 = value.payloadstationweight54
        data.payloadStationweight55 = value.payloadstationweight55
        data.payloadStationweight56 = value.payloadstationweight56
        data.payloadStationweight57 = value.payloadstationweight57
        data.payloadStationweight58 = value.payloadstationweight58
        data.payloadStationweight59 = value.payloadstationweight59
        data.payloadStationweight60 = value.payloadstationweight60

        RaiseEvent sendPayloadData(data)
    End Sub

    ''' <summary>
    ''' Both SimConnect wrappers share this handler. mConnected is updated before the event is
    ''' raised, so subscribers that read state see the new value.
    ''' </summary>
    Private Sub mSimConnect_simConnected(ByVal value As Boolean) Handles mSimConnect1.simConnected, mSimConnect2.simConnected
        mConnected = value

        RaiseEvent simConnected(mConnected)
    End Sub

    ''' <summary>
    ''' Crash, location-change and running-state notifications from either SimConnect wrapper are
    ''' passed on unchanged.
    ''' </summary>
    Private Sub mSimConnect_simCrashed() Handles mSimConnect1.simCrashed, mSimConnect2.simCrashed
        RaiseEvent simCrashed()

    End Sub

    Private Sub mSimConnect_LocationChanged() Handles mSimConnect1.LocationChanged, mSimConnect2.LocationChanged
        RaiseEvent LocationChanged()
    End Sub

    Private Sub mSimConnect_SimIsRunning(ByVal Value As Boolean) Handles mSimConnect1.SimIsRunning, mSimConnect2.SimIsRunning
        RaiseEvent SimIsRunning(Value)
    End Sub

    Private Sub mSimConnect1_sendLocalAC(ByVal value As DraroFenSimConnect1.SimConnectStructs.Struct11) Handles mSimConnect1.sendLocalAC
        mSimConnect_sendLocalAC_Common(value)
    End Sub

    Private Sub mSimConnect2_sendLocalAC(ByVal value As DraroFenSimConnect2.SimConnectStructs.Struct11) Handles mSimConnect2.sendLocalAC
        mSimConnect_sendLocalAC_Common(value)
    End Sub

    ''' <summary>
    ''' Copies the local aircraft position, heading, altitudes, on-ground flag, weight and ATC id
    ''' into Sim_Structs.Struct11.
    ''' </summary>
    Private Sub mSimConnect_sendLocalAC_Common(ByVal value As Object)
        Dim data As Sim_Structs.Struct11
        data.LAC_latitude = value.LAC_latitude
        data.LAC_longitude = value.LAC_longitude
        data.LAC_trueheading = value.LAC_trueheading
        data.LAC_groundaltitude = value.LAC_groundaltitude
        data.LAC_altitude = value.LAC_altitude
        data.LAC_simonground = value.LAC_simonground
        data.LAC_weight = value.LAC_weight
        data.LAC_ATCID = value.LAC_ATCID

        RaiseEvent sendLocalACData(data)

    End Sub


#End Region

#Region "FSUIPC Events"
    ''' <summary>
    ''' When FSUIPC signals it should be shut down, FSClose closes it and drops mFSUIPC, which also
    ''' detaches these handlers. This happens only while mFSVersion is "FS9".
    ''' </summary>
    Private Sub mFSUIPC_KillFSUIPC() Handles mFSUIPC.KillFSUIPC
        FSClose()
    End Sub

    ''' <summary>
    ''' FSUIPC error details are passed to subscribers unchanged.
    ''' </summary>
    Private Sub mFSUIPC_FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String) Handles mFSUIPC.FSUIPCErr
        RaiseEvent FSUIPCErr(mModule, mClass, msg)
    End Sub
    ''' <summary>
    ''' FSUIPC structures are strongly typed, so these handlers copy members with compile-time
    ''' checking. This one also fills simPaused.
    ''' </summary>
    Private Sub mFSUIPC_sendGeneralData(ByVal value As CalleLor.FSUIPC_Structs.Struct1) Handles mFSUIPC.sendGeneralData
        Dim data As Sim_Structs.Struct1
        data.exitPctOpen = value.exitPctOpen
        data.gForce = value.gForce
        data.title = value.title
        data.electronics = value.electronics
        data.avionics = value.avionics
        data.simPaused = value.simPaused
        data.numStations = value.numStations
        data.weight = value.weight
        data.ATCID = value.ATCID
        data.simdatetime_day = value.simdatetime_day
        data.simdatetime_month = value.simdatetime_month
        data.simdatetime_year = value.simdatetime_year
        data.simdatetime_time = value.simdatetime_time
        RaiseEvent sendGeneralData(data)

    End Sub

    ''' <summary>
    ''' lightsStates is not set from FSUIPC and stays at its default value.
    ''' </summary>
    Private Sub mFSUIPC_sendLightingData(ByVal value As CalleLor.FSUIPC_Structs.Struct2) Handles mFSUIPC.sendLightingData
        Dim data As Sim_Structs.Struct2
        data.navOn = value.navOn
        data.beaconOn = value.beaconOn
        data.landingOn = value.landingOn
        data.taxiOn = value.taxiOn
        data.strobeOn = value.strobeOn
        data.panelOn = value.panelOn
        data.recognitionOn = value.recognitionOn
        data.wingOn = value.wingOn
        data.logoOn = value.logoOn
        data.cabinOn = value.cabinOn
        RaiseEvent sendLightsData(data)

    End Sub

    ''' <summary>
    ''' Same instrument mapping as the SimConnect path, so consumers get one shape from either
    ''' backend.
    ''' </summary>
    Private Sub mFSUIPC_sendInstrumentData(ByVal value As CalleLor.FSUIPC_Structs.Struct3) Handles mFSUIPC.sendInstrumentData
        Dim data As Sim_Structs.Struct3
        data.airspeedIndicated = value.airspeedIndicated
        data.airspeedTrue = value.airspeedTrue
        data.groundSpeed = value.groundSpeed
        data.indicatedAltitude = value.indicatedAltitude
        data.overspeedWarning = value.overspeedWarning
        data.ParkingBrake = value.ParkingBrake
        data.simOnGround = value.simOnGround
        data.stallWarning = value.stallWarning
        data.verticalSpeed = value.verticalSpeed
        RaiseEvent sendInstrumentData(data)
    End Sub

    ''' <summary>
    ''' Engine data is copied slot for slot into the same four-engine layout the SimConnect path
    ''' uses.
    ''' </summary>
    Private Sub mFSUIPC_sendEngineData(ByVal value As CalleLor.FSUIPC_Structs.Struct4) Handles mFSUIPC.sendEngineData
        Dim data As Sim_Structs.Struct4
        data.engineType = value.engineType
        data.numEngines = value.numEngines
        data.engine1Running = value.engine1Running
        data.engine2Running = value.engine2Running
        data.engine3Running = value.engine3Running
        data.engine4Running = value.engine4Running
        data.hydraulic1pressure = value.hydraulic1pressure
        data.hydraulic2pressure = value.hydraulic2pressure
        data.hydraulic3pressure = value.hydraulic3pressure
        data.hydraulic4pressure = value.hydraulic4pressure
        data.engineThrottleLeverPosn1 = value.engineThrottleLeverPosn1
        data.engineThrottleLeverPosn2 = value.engineThrottleLeverPosn2
        data.engineThrottleLeverPosn3 = value.engineThrottleLeverPosn3
        data.engineThrottleLeverPosn4 = value.engineThrottleLeverPosn4
        RaiseEvent sendEngineData(data)
    End Sub

    ''' <summary>
    ''' Fills only the fields FSUIPC provides. groundaltitude, incloud and ambtemperature stay at
    ''' their defaults.
    ''' </summary>
    Private Sub mFSUIPC_sendEnvironmentData(ByVal value As CalleLor.FSUIPC_Structs.Struct5) Handles mFSUIPC.sendEnvironmentData
        Dim data As Sim_Structs.Struct5
        data.altitude = value.altitude
        data.latitude = value.latitude
        data.longitude = value.longitude
        data.altitudeAboveGround = value.altitudeAboveGround
        data.bank = value.bank
        data.heading = value.heading
        data.trueheading = value.trueheading
        data.magVar = value.magVar
        data.pitch = value.pitch
        data.timeOfDay = value.timeOfDay
        data.windDirection = value.windDirection
        data.windSpeed = value.windSpeed
        RaiseEvent sendEnvironmentData(data)

    End Sub

    Private Sub mFSUIPC_sendControlData(ByVal value As CalleLor.FSUIPC_Structs.Struct6) Handles mFSUIPC.sendControlData
        Dim data As Sim_Structs.Struct6
        data.brakePosition = value.brakePosition
        data.flapsAvailable = value.flapsAvailable
        data.flapsPosn = value.flapsPosn
        data.gearPosn = value.gearPosn
        data.gearRetractable = value.gearRetractable
        data.numFlapSettings = value.numFlapSettings
        data.aileronDeflection = value.aileronDeflection
        data.rudderDeflection = value.rudderDeflection
        data.elevatorDeflection = value.elevatorDeflection
        RaiseEvent sendControlsData(data)

    End Sub

    Private Sub mFSUIPC_sendCofGData(ByVal value As CalleLor.FSUIPC_Structs.Struct8) Handles mFSUIPC.sendCofGData
        Dim data As Sim_Structs.Struct8
        data.CofGPerc = value.CofGPerc
        ' FSUIPC supplies no lateral value, so 0 is sent.
        data.CofGPercLat = 0
        RaiseEvent sendCofGData(data)
    End Sub

    ''' <summary>
    ''' Comms data is mapped exactly as on the SimConnect path.
    ''' </summary>
    Private Sub mFSUIPC_sendCommsData(ByVal value As CalleLor.FSUIPC_Structs.Struct9) Handles mFSUIPC.sendCommsData
        Dim data As Sim_Structs.Struct9
        data.com1frequency = value.com1frequency
        data.com1status = value.com1status
        data.com1transmit = value.com1transmit
        data.com2frequency = value.com2frequency
        data.com2status = value.com2status
        data.com2transmit = value.com2transmit
        data.comreceiveall = value.comreceiveall
        RaiseEvent sendCommsData(data)
    End Sub

    ''' <summary>
    ''' The FSUIPC weather string is received here but not raised, so sendWeatherData comes only
    ''' from the SimConnect backends.
    ''' </summary>
    Private Sub mFSUIPC_sendWeatherData(ByVal value As String) Handles mFSUIPC.sendWeatherData
    End Sub

    ''' <summary>
    ''' FSUIPC simulator messages reach subscribers through the same sendGeneralMessage event that
    ''' SimConnect messages use.
    ''' </summary>
    Private Sub mFSUIPC_sendSimMessage(ByVal value As String) Handles mFSUIPC.sendSimMessage
        RaiseEvent sendGeneralMessage(value)
    End Sub

    ''' <summary>
    ''' Keeps mConnected in step for FS9 the same way the SimConnect handler does for FSX.
    ''' </summary>
    Private Sub mFSUIPC_simConnected(ByVal value As Boolean) Handles mFSUIPC.simConnected
        mConnected = value

        RaiseEvent simConnected(mConnected)
    End Sub

    ''' <summary>
    ''' Crash and running-state notifications from FSUIPC are passed on under the same public events
    ''' as SimConnect.
    ''' </summary>
    Private Sub mFSUIPC_SimCrashed() Handles mFSUIPC.simCrashed
        RaiseEvent simCrashed()

    End Sub

    Private Sub mFSUIPC_SimIsRunning(ByVal Value As Boolean) Handles mFSUIPC.SimIsRunning
        RaiseEvent SimIsRunning(Value)
    End Sub

    ''' <summary>
    ''' Gives FS9 the same sendLocalACData event that GetAircraft's FSX path produces through the
    ''' SimConnect handlers.
    ''' </summary>
    Private Sub mFSUIPC_sendLocalAC(ByVal value As CalleLor.FSUIPC_Structs.Struct11) Handles mFSUIPC.sendLocalAC
        Dim data As Sim_Structs.Struct11
        data.LAC_latitude = value.LAC_latitude
        data.LAC_longitude = value.LAC_longitude
        data.LAC_trueheading = value.LAC_trueheading
        data.LAC_groundaltitude = value.LAC_groundaltitude
        data.LAC_altitude = value.LAC_altitude
        data.LAC_simonground = value.LAC_simonground
        data.LAC_weight = value.LAC_weight
        data.LAC_ATCID = value.LAC_ATCID

        RaiseEvent sendLocalACData(data)
    End Sub
#End Region


End Class
