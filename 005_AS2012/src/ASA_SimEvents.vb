' Receives the events raised by the shared mConnect object and copies each payload into shared
' fields of ASA_Data, where the rest of the program reads them. Connection changes are logged only
' when the state actually flips. On reconnect the handler queues a mode request, and it uses
' DiscoFlag to force a restart after a drop. Local aircraft records are gathered across successive
' events in a private array, and that array is published once the user's own aircraft arrives.
Imports ZalnoBex.Sim_Structs

Public Class ASA_SimEvents

    Public Shared WithEvents mConnect As ZalnoBex.Sim_Main 'Defines the SimConnect Interface

#Region "Sim Event Declarations"

    ''' <summary>
    ''' Holds local aircraft gathered over successive sendLocalACData events. Nothing means no batch
    ''' is in progress.
    ''' </summary>
    Private Shared BuildingAC As WorldData.Weather.LocalACType() = Nothing

    ''' <summary>
    ''' Registers that an error occured in the AS2012 interface so that ASA can
    ''' turn off a corresponding function during subsequent runs
    ''' </summary>
    Private Shared Sub mConnect_FSUIPCErr(ByVal mModule As String, _
        ByVal mClass As String, ByVal msg As String) _
    Handles mConnect.FSUIPCErr

        Call PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, _
            "FSUIPC Error-Module=" & mModule & "-Class=" & mClass & "-Message=" & msg, "FLTSIM-ConnHandler", False, True)

    End Sub

    ''' <summary>
    ''' If the location is changed - such as teleporting or changing airports - restart ASA
    ''' </summary>
    Private Shared Sub mConnect_LocationChanged() _
    Handles mConnect.LocationChanged

        ' Set on every location change. The smoothing reset below applies only for the checked
        ' version with FSXDVCEnabled.
        ASA_Data.FS_LocationChanged = True

        ' And evaluates both sides, which is harmless here because the version test does not touch
        ' mConnect. FSXDVCEnabled is read only after the Nothing check.
        If Not mConnect Is Nothing And ASA_Data.fsVersion = "FSX" Then
            If mConnect.FSXDVCEnabled Then
                'Wind Smoothing Setup if we have FSXDVC
                ASA_Smoothing.sLastVisSM = 10.0F
                ASA_Smoothing.sLastWindDir = 0.0F
                ASA_Smoothing.sLastWindSpeed = 0.0F
                ASA_Smoothing.sLastTemp = 15.0F
            End If
        End If

    End Sub

    Private Shared Sub mConnect_sendCommsData(ByVal value As Struct9) _
    Handles mConnect.sendCommsData

        With value
            ASA_Data.FS_Com1Frequency = .com1frequency
            ASA_Data.FS_Com2Frequency = .com2frequency
            ASA_Data.FS_ComReceiveAll = .comreceiveall
            ASA_Data.FS_Com1Status = .com1status
            ASA_Data.FS_Com2Status = .com2status
            ASA_Data.FS_Com1Transmit = .com1transmit
            ASA_Data.FS_Com2Transmit = .com2transmit
        End With

    End Sub

    Private Shared Sub mConnect_sendControlData(ByVal value As Struct6) _
    Handles mConnect.sendControlsData

        With value
        End With

    End Sub

    Private Shared Sub mConnect_sendEngineData(ByVal value As Struct4) _
    Handles mConnect.sendEngineData

        With value
        End With

    End Sub

    Private Shared Sub mConnect_sendEnvironmentData(ByVal value As Struct5) _
    Handles mConnect.sendEnvironmentData

        With value
            ASA_Data.FS_Latitude = .latitude
            ASA_Data.FS_Longitude = .longitude
            ASA_Data.FS_Altitude = .altitude
            ASA_Data.FS_True_Heading = .trueheading
            ASA_Data.FS_GroundAltitude = .altitudeAboveGround
            ' Altitude minus height above ground gives the terrain elevation below the aircraft.
            ' For example, 5000 minus 1200 gives 3800.
            ASA_Data.FS_Elevation = ASA_Data.FS_Altitude - ASA_Data.FS_GroundAltitude

            ' Any nonzero value counts as being in cloud.
            If .incloud = 0 Then
                ASA_Data.FS_InCloud = False
            Else
                ASA_Data.FS_InCloud = True
            End If
            ASA_Data.FS_AmbTemperature = .ambtemperature

        End With

    End Sub

    Private Shared Sub mConnect_sendGeneralData(ByVal value As Struct1) _
    Handles mConnect.sendGeneralData

        With value
            ASA_Data.FS_Weight = .weight
            ASA_Data.FS_ATCID = .ATCID
            ASA_Data.FS_Year = .simdatetime_year
            ASA_Data.FS_Month = .simdatetime_month
            ASA_Data.FS_Day = .simdatetime_day
            ASA_Data.FS_Time = .simdatetime_time
        End With

    End Sub

    Private Shared Sub mConnect_sendGeneralMessage(ByVal value As String) _
    Handles mConnect.sendGeneralMessage

        Call PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "sendGeneralMessage-Message=" & value, "AS2012-EventClass", False, True)

    End Sub

    Private Shared Sub mConnect_sendInstrumentData(ByVal value As Struct3) _
    Handles mConnect.sendInstrumentData

        With value
            ASA_Data.FS_SimOnGround = .simOnGround
            ' CInt rounds half to even, so 12.5 becomes 12 and 13.5 becomes 14.
            ASA_Data.FS_GroundSpeed = CInt(.groundSpeed)
        End With

    End Sub

    Private Shared Sub mConnect_sendLightingData(ByVal value As Struct2) _
    Handles mConnect.sendLightsData

        With value
        End With

    End Sub

    Private Shared Sub mConnect_simConnected(ByVal value As Boolean) _
    Handles mConnect.simConnected

        ' Keeps the previous value so the comparison below detects a transition. Repeated events
        ' with an unchanged value do nothing.
        Dim dummy As Object = ASA_Data.FS_Connected

        ASA_Data.FS_Connected = value

        If ASA_Data.FS_Connected <> dummy Then
            If ASA_Data.FS_Connected = True Then

                ' When FSXPath names an executable, the log line is generic. Otherwise it includes
                ' the version string.
                If ASA_Data.FSXPath.Contains(".exe") Then
                    Call PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "FS Simconnect Communication ESTABLISHED.", "FS-SIMEVENTS", True, True)
                Else
                    Call PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, ASA_Data.fsVersion & " SimConnect Communication ESTABLISHED.", "FS-SIMEVENTS", True, True)
                End If

                If ASA_Data.fsVersion = "FSX" Then
                    ' Queues a request for global or custom mode, chosen by bASASwitchtoGlobal, on
                    ' each reconnect.
                    Dim q1 As ASA_SCAccess.SCQueueStruct

                    q1 = New ASA_SCAccess.SCQueueStruct()
                    If ASA_Data.bASASwitchtoGlobal Then
                        q1.QType = ASA_SCAccess.Qtypes.SetModeGlobal
                    Else
                        q1.QType = ASA_SCAccess.Qtypes.SetModeCustom
                    End If
                    ASA_SCAccess.Add_To_Queue(q1, False)

                    ' DiscoFlag is set when the connection drops. The first reconnect afterwards
                    ' raises FS_LocationChanged once and clears the flag. This happens only inside
                    ' the version check, so for other versions the flag stays set.
                    If ASA_Data.DiscoFlag Then
                        ASA_Data.DiscoFlag = False
                        ASA_Data.FS_LocationChanged = True 'Auto RESTART
                    End If
                End If
            Else
                ' Besides logging, a drop resets the thermal-generated flags and arms DiscoFlag
                ' for the next reconnect.
                Call PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, ASA_Data.fsVersion & " SimConnect Communication DROPPED.  Pause or Cold/Dark start.", "FS-SIMEVENTS", True, True)
                ASA_Effects.ResetThermalGeneratedFlags()
                ASA_Data.DiscoFlag = True

            End If
        End If

    End Sub

    Private Shared Sub mConnect_simCrashed() _
    Handles mConnect.simCrashed

        ' Nothing in this class clears this flag.
        ASA_Data.FS_Crashed = True

    End Sub

    Private Shared Sub mConnect_SimIsRunning(ByVal Value As Boolean) _
    Handles mConnect.SimIsRunning

        ASA_Data.FS_SimIsRunning = Value

    End Sub

    Private Shared Sub mConnect_sendLocalACData(ByVal value As Struct11) _
    Handles mConnect.sendLocalACData

        Dim ElemSz As Integer

        ' Both IDs are needed because the comparison decides which records are kept and when the
        ' batch is published.
        If ASA_Data.FS_ATCID Is Nothing Then Exit Sub
        If value.LAC_ATCID Is Nothing Then Exit Sub

        ElemSz = 0

        With value
            ' Keeps airborne aircraft and the user's own aircraft, even when it is on the ground.
            ' Other aircraft on the ground are dropped. Or evaluates both tests.
            If .LAC_simonground = False Or .LAC_ATCID = ASA_Data.FS_ATCID Then

                'Add it to the array
                If BuildingAC Is Nothing Then
                    ReDim BuildingAC(0)
                    ElemSz = 0
                Else
                    ' Grows the array by one and keeps its contents. ElemSz becomes the new last
                    ' index.
                    ReDim Preserve BuildingAC(UBound(BuildingAC) + 1)
                    ElemSz = UBound(BuildingAC)

                End If

                ' Coordinates and other values are narrowed to Single.
                BuildingAC(ElemSz).Altitude = CSng(value.LAC_altitude)
                BuildingAC(ElemSz).ATCID = value.LAC_ATCID
                BuildingAC(ElemSz).Latitude = CSng(value.LAC_latitude)
                BuildingAC(ElemSz).Longitude = CSng(value.LAC_longitude)
                BuildingAC(ElemSz).Weight = CSng(value.LAC_weight)

                ' When the user's own aircraft arrives, the batch becomes LocalAC and gathering
                ' starts over. For example, with events for airborne A, grounded B and then the
                ' user, LocalAC holds two entries: A and the user.
                If ASA_Data.FS_ATCID = value.LAC_ATCID Then
                    ASA_Data.LocalAC = BuildingAC
                    BuildingAC = Nothing
                End If
            End If
        End With

    End Sub

#End Region

End Class
