' Keeps named option values from a line-based ini file in memory and writes them back, and saves
' and restores window and map settings in the current user's registry. The constructor stores an
' options folder and a config file path, then calls LoadOptions, which writes a default file first
' if none exists and parses each "name = value" line into the list through SetOption. The default
' Item property reads values back, and SaveOptions rewrites the file from the list. The options
' file is named after currOptionsFile, a value held outside the class, and LoadOptions,
' DefaultOptions and SaveOptions do nothing while it or the folder path is Nothing.
' SaveActiveItems and LoadActiveItems are a matching pair over the same registry key, with
' Out_Of_Screen_Bounds deciding whether a window position can be used.
Imports System.IO
Imports Microsoft.Win32
Imports PeldaTo.HiFi_Logging

Public Class ASA_Options


    Private pOptionsFilePath As String = Nothing
    Private pConfigFilePath As String = Nothing
    ''' <summary>
    ''' -1 means no zoom level was read; LoadActiveItems sets it from the registry and keeps -1 when
    ''' the value is absent.
    ''' </summary>
    Public SavedZoomLevel As Integer = -1

    ''' <summary>
    ''' One option entry. Names are matched case-insensitively through UCase. Values loaded from the
    ''' file are Booleans or strings; values set in code may be any non-Nothing object.
    ''' </summary>
    Public Structure OptionItemsStruct
        Dim Name As String
        Dim Value As Object
    End Structure

    ''' <summary>
    ''' Stays Nothing until the first option is added, then grows by one slot per new name;
    ''' SaveOptions writes entries in this insertion order.
    ''' </summary>
    Private pOptions() As OptionItemsStruct = Nothing


    ''' <summary>
    ''' Options are loaded at once, so currOptionsFile must already be set here or the list stays
    ''' empty until LoadOptions is called again.
    ''' </summary>
    Public Sub New(ByVal inpath As String, cfgPath As String)
        pOptionsFilePath = inpath
        pConfigFilePath = cfgPath
        LoadOptions()

    End Sub

    ''' <summary>
    ''' Merges into the current list and never clears it, so names missing from the file keep their
    ''' earlier values; a name repeated in the file ends with its last value.
    ''' </summary>
    Public Sub LoadOptions()
        Dim fnum As Integer
        Dim dLine As String
        Dim xArr As String()
        Dim sopt As String
        Dim sval As String

        If pOptionsFilePath Is Nothing Then Exit Sub
        If currOptionsFile Is Nothing Then Exit Sub
        'First, make sure optsataus file exists
        If File.Exists(pOptionsFilePath & "\" & currOptionsFile & ".ini") = False Then
            DefaultOptions()
        End If


        ' Checked again because DefaultOptions swallows its own errors; if it could not write the
        ' file there is nothing to read.
        If File.Exists(pOptionsFilePath & "\" & currOptionsFile & ".ini") = False Then Exit Sub

        Try
            fnum = FreeFile()
            FileOpen(fnum, pOptionsFilePath & "\" & currOptionsFile & ".ini", OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            dLine = Nothing

            Do While Not EOF(fnum)
                dLine = LineInput(fnum)
                ' Lines of one character or fewer are skipped, as are lines starting with ";" or
                ' "'". This is why the closing "." line written by DefaultOptions is never read as
                ' an option.
                If dLine.Length > 1 And Not dLine.StartsWith(";") And Not dLine.StartsWith("'") Then
                    If InStr(dLine, "=") Then 'we found an option
                        Erase xArr
                        xArr = Split(dLine, "=")
                        If xArr Is Nothing Then Continue Do
                        ' Exactly one "=" is required. For example, "a = b = c" splits into three
                        ' parts and is dropped, so a value that contains "=" cannot be stored.
                        If UBound(xArr) <> 1 Then Continue Do
                        sopt = Trim(xArr(0))
                        sval = Trim(xArr(1))
                        If sopt Is Nothing Or sval Is Nothing Then Continue Do
                        ' "true" and "false" in any case (SaveOptions writes Booleans as "True"
                        ' and "False") become Booleans. All other values, numbers included, stay
                        ' trimmed strings.
                        If LCase(sval) = "true" Then
                            SetOption(sopt, True)
                        ElseIf LCase(sval) = "false" Then
                            SetOption(sopt, False)
                        Else
                            ' An empty value, as in "Name =", gives an empty string, which is
                            ' still stored because only Nothing is refused by SetOption.
                            SetOption(sopt, sval)
                        End If

                        Continue Do
                    End If

                End If
            Loop
            FileClose(fnum)
        Catch excp As Exception
            LogMessage(ASAAppData, "Options Loading Problem: " & excp.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Truncates and rewrites the options file with a fixed default set; it does not touch
    ''' pOptions, so LoadOptions has to read the file afterwards. Any error is ignored without
    ''' logging.
    ''' </summary>
    Public Sub DefaultOptions()
        If pOptionsFilePath Is Nothing Then Exit Sub
        If currOptionsFile Is Nothing Then Exit Sub

        Try
            Dim fnum As Integer

            fnum = FreeFile()
            FileOpen(fnum, pOptionsFilePath & "\" & currOptionsFile & ".ini", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

            PrintLine(fnum, "; Options File")
            PrintLine(fnum, "; Default options and defaults...")
            PrintLine(fnum, "ImageClasses = True")
            PrintLine(fnum, "ImageCanvasWidth = 1926")
            PrintLine(fnum, "ImageCanvasHeight = 1126")
            PrintLine(fnum, "Canvas_BKGColor = Black")
            PrintLine(fnum, "North_MOD = 1250")
            PrintLine(fnum, "South_MOD = 1400")
            PrintLine(fnum, "West_MOD =  -1820")
            PrintLine(fnum, "East_MOD =  200")
            PrintLine(fnum, "CrushLines_MOD = 500")
            PrintLine(fnum, "Map_CrushLinesScale = 63")
            PrintLine(fnum, "Map_MinZoom = 63")
            PrintLine(fnum, "Map_MaxZoom = 390")
            PrintLine(fnum, "SC_North_MOD = -75")
            PrintLine(fnum, "SC_South_MOD = -30")
            PrintLine(fnum, "SC_West_MOD = -75")
            PrintLine(fnum, "SC_East_MOD = -39")
            PrintLine(fnum, "SC_CrushLines_MOD = 500")
            PrintLine(fnum, "SC_Map_CrushLinesScale = 1")
            PrintLine(fnum, "SC_Map_MinZoom = 2")
            PrintLine(fnum, "SC_Map_MaxZoom = 100")
            PrintLine(fnum, "METREP_ShowMax = 4")
            PrintLine(fnum, "VORNDB_ShowMax = 6")
            PrintLine(fnum, "StationIcon_AutoDisp = 7")
            ' These lowercase values still load as Booleans, because LoadOptions compares through
            ' LCase.
            PrintLine(fnum, "Show_Stations = true")
            PrintLine(fnum, "Show_VORNDBs = true")
            PrintLine(fnum, "Show_METREPs = true")
            PrintLine(fnum, "Show_Airports = true")
            PrintLine(fnum, "Show_Route = true")
            PrintLine(fnum, "Show_Clouds = true")
            PrintLine(fnum, "Show_Precip = true")
            PrintLine(fnum, "Show_Vis = false")
            PrintLine(fnum, "Show_Winds = false")
            PrintLine(fnum, "LineWidthMult = 1.0")
            PrintLine(fnum, ".")
            FileClose(fnum)
        Catch excp As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Writes the whole config file at the given full path, unlike the options file, which is built
    ''' from a folder and a name. The three values come from outside this class, and no method here
    ''' reads the file back.
    ''' </summary>
    Public Sub SaveConfigFile()
        If pConfigFilePath Is Nothing Then Exit Sub
        Try
            Dim fnum As Integer
            fnum = FreeFile()
            FileOpen(fnum, pConfigFilePath, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

            PrintLine(fnum, "; ASA Config")
            PrintLine(fnum, "; DO NOT MODIFY THIS FILE MANUALLY")
            PrintLine(fnum, "LastFSVersion = " & fsVersion)
            PrintLine(fnum, "AskForFSVersion = " & chooseFSVersionatStartup.ToString)
            PrintLine(fnum, "Last_OptionsFileChoice = " & currOptionsFile)

            FileClose(fnum)
        Catch excp As Exception
            LogMessage(ASAAppData, "Config Saving Problem: " & excp.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the whole options file from the list, so comment lines and default lines that never
    ''' reached pOptions are lost. With an empty list it returns before opening, so the file is not
    ''' emptied.
    ''' </summary>
    Public Sub SaveOptions()
        If pOptionsFilePath Is Nothing Then Exit Sub
        If currOptionsFile Is Nothing Then Exit Sub
        If pOptions Is Nothing Then Exit Sub

        Dim fnum As Integer = 0
        Try
            Dim i As Integer
            fnum = FreeFile()
            FileOpen(fnum, pOptionsFilePath & "\" & currOptionsFile & ".ini", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(fnum, "; Options File")
            For i = 0 To UBound(pOptions) Step 1
                ' Booleans are written through ToString as "True" or "False"; LoadOptions reads
                ' them back as Booleans.
                PrintLine(fnum, pOptions(i).Name & " = " & pOptions(i).Value.ToString)
            Next i

            FileClose(fnum)

        Catch excp As Exception
            LogMessage(ASAAppData, "Options Saving Problem: " & excp.Message)
            ' FreeFile has returned a number by the time most failures happen, so the file is
            ' closed here instead of staying open after an error.
            If fnum > 0 Then FileClose(fnum)
        End Try


    End Sub

    ''' <summary>
    ''' Adds a name with a Nothing value only if no entry matches it ignoring case. The first
    ''' spelling is kept: after "Show_Route", a call with "SHOW_ROUTE" adds nothing and the entry
    ''' keeps its name.
    ''' </summary>
    Private Sub AddOption(ByVal inname As String)
        If inname Is Nothing Then Exit Sub
        Dim isf As Boolean = False
        Dim i As Integer = 0

        If pOptions Is Nothing Then
            ReDim pOptions(0)
            pOptions(0).Name = inname
            pOptions(0).Value = Nothing
        Else    'check to see if option exists
            For i = 0 To UBound(pOptions)
                If UCase(pOptions(i).Name) = UCase(inname) Then
                    isf = True
                    Exit For
                End If
            Next i
            If isf = True Then Exit Sub 'already in array
            ' ReDim Preserve copies the array into one slot larger, so each new name costs a full
            ' copy.
            ReDim Preserve pOptions(UBound(pOptions) + 1)   'redimension array
            pOptions(UBound(pOptions)).Name = inname
            pOptions(UBound(pOptions)).Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' A Nothing value is ignored entirely, so an option cannot be cleared or created without a
    ''' value. Otherwise the name is ensured by AddOption, and since that keeps one entry per name,
    ''' the loop updates exactly one entry.
    ''' </summary>
    Public Sub SetOption(ByVal optname As String, ByVal optval As Object)
        If optval Is Nothing Then Exit Sub
        Dim i As Integer
        AddOption(optname)
        If Not pOptions Is Nothing Then
            For i = 0 To UBound(pOptions)
                If UCase(pOptions(i).Name) = UCase(optname) Then
                    pOptions(i).Value = optval
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored value or Nothing when the name is unknown. Numbers read from the file
    ''' come back as strings, for example "63" for Map_MinZoom, so callers must convert them.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal optname As String) As Object
        Get
            If optname Is Nothing Then Return Nothing
            If pOptions Is Nothing Then Return Nothing
            Dim i As Integer
            For i = 0 To UBound(pOptions)
                If UCase(pOptions(i).Name) = UCase(optname) Then
                    Return pOptions(i).Value
                End If
            Next i
            Return Nothing
        End Get
    End Property


    Public Sub SaveActiveItems()
        Dim hasSavedValues As Boolean
        Dim rKey As Microsoft.Win32.RegistryKey
        Dim lPosX As Integer = mMainUI.Location.X
        Dim lPosY As Integer = mMainUI.Location.Y
        Dim intval As Integer
        Dim seekval As String = SeekStation
        If seekval Is Nothing Then seekval = "(None)"

        ' CInt(True) is -1 in Visual Basic, so the negation stores 1 for on and 0 for off, the
        ' values LoadActiveItems tests.
        Dim stationsdelt As Integer = -CInt(ASAMapImage.Toggle_Stations)
        Dim vorndbdelt As Integer = -CInt(ASAMapImage.Toggle_VORNDBs)
        Dim metrepdelt As Integer = -CInt(ASAMapImage.Toggle_METREPs)
        Dim airportdelt As Integer = -CInt(ASAMapImage.Toggle_Airports)
        Dim routedelt As Integer = -CInt(ASAMapImage.Toggle_Route)
        Dim clouddelt As Integer = -CInt(ASAMapImage.Toggle_Clouds)
        Dim precipdelt As Integer = -CInt(ASAMapImage.Toggle_Precip)
        Dim visdelt As Integer = -CInt(ASAMapImage.Toggle_Vis)
        Dim winddelt As Integer = -CInt(ASAMapImage.Toggle_Winds)
        Dim viewdelt As Integer = -CInt(mMainUI.RadioButton1.Checked)
        Dim simtimedelt As Integer = -CInt(mMainUI.opt_SyncSimTime.Checked)
        Dim realtimedelt As Integer = -CInt(mMainUI.opt_SyncReal.Checked)
        Dim spddelt As Integer = PlanSpeed

        hasSavedValues = False

        Dim rKeyx As Microsoft.Win32.RegistryKey = Nothing
        Try

            ' OpenSubKey returns Nothing when the key does not exist, so the following GetValue
            ' throws and the Catch leaves hasSavedValues False.
            rKeyx = Registry.CurrentUser.OpenSubKey("Software\HiFiSim\ASA2012", True)

            If rKeyx.GetValue("X Position") > 0 Or rKeyx.GetValue("SeekGroundStation").ToString > 0 Then
                hasSavedValues = True
            End If
            rKeyx.Close()
        Catch e As Exception
            hasSavedValues = False
            If rKeyx IsNot Nothing Then rKeyx.Close()
        End Try

        rKey = Nothing

        ' CreateSubKey also opens the key when it already exists, so either branch yields a
        ' writable key.
        If hasSavedValues = True Then rKey = Registry.CurrentUser.OpenSubKey("Software\HiFiSim\ASA2012", True) Else rKey = Registry.CurrentUser.CreateSubKey("Software\HiFiSim\ASA2012")

        ' A position the screens cannot show is saved as 100,100 instead, so the next start places
        ' the window where it can be seen.
        If Out_Of_Screen_Bounds(lPosX, lPosY) = True Then lPosX = 100 : lPosY = 100


        rKey.SetValue("X Position", lPosX, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("Y Position", lPosY, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("PlanSpeed", spddelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("SeekGroundStation", seekval, Microsoft.Win32.RegistryValueKind.String)
        rKey.SetValue("ShowGroundStations", stationsdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowVorNDBs", vorndbdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowMETREPs", metrepdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowAirports", airportdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowRoute", routedelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowClouds", clouddelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowPrecip", precipdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowVis", visdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowWinds", winddelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ViewActive", viewdelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("SyncSimTime", simtimedelt, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("SyncRealTime", realtimedelt, Microsoft.Win32.RegistryValueKind.DWord)

        ' ZoomLevel is written only while the map exists; otherwise the value from an earlier run
        ' stays in the registry.
        If Not mMap Is Nothing Then
            intval = mMap.ZoomBar.Value
            rKey.SetValue("ZoomLevel", intval, Microsoft.Win32.RegistryValueKind.DWord)
        End If
        rKey.SetValue("HideOptionsProfileAtStartup", HideOptionsProfileAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        rKey.SetValue("ShowSimSelectionAtStartup", ShowSimSelectionAtStartup, Microsoft.Win32.RegistryValueKind.DWord)

        rKey.Close()


    End Sub

    ''' <summary>
    ''' The usable width is the sum of all screen widths, and the height is the primary screen's
    ''' height. A point within 300 pixels of that right or bottom edge, or beyond ±10000, is out.
    ''' Example: with two 1920x1080 screens, sx is 3840 and sy is 1080; (1000, 700) passes, while
    ''' (3600, 700) fails because 3600 &gt; 3540 and (1000, 800) fails because 800 &gt; 780.
    ''' </summary>
    Public Function Out_Of_Screen_Bounds(ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim sx As Integer
        Dim sy As Integer
        Dim i As Integer
        Dim allscreens() As Screen
        allscreens = Screen.AllScreens

        sx = Screen.PrimaryScreen.Bounds.Width
        sy = Screen.PrimaryScreen.Bounds.Height

        If allscreens Is Nothing = False Then
            sx = 0
            sy = 0
            For i = 0 To UBound(allscreens) Step 1
                sx += allscreens(i).Bounds.Width
                sy = Screen.PrimaryScreen.Bounds.Height
            Next i
        End If


        If x > sx - 300 Then Return True
        If y > sy - 300 Then Return True
        If x < -10000 Or x > 10000 Then Return True
        If y < -10000 Or y > 10000 Then Return True

        Return False

    End Function

    ''' <summary>
    ''' Each value has its own default when missing. If the key itself is missing, dKey is Nothing,
    ''' the first GetValue throws, nothing further is applied and SavedZoomLevel keeps its earlier
    ''' value.
    ''' </summary>
    Public Sub LoadActiveItems()
        Dim xPos As Integer
        Dim yPos As Integer
        Dim intval As Integer
        Dim intspd As Integer
        Dim dKey As RegistryKey = Nothing
        Dim sVal As String
        'Load registry values and set saved preferences

        Try
            dKey = Registry.CurrentUser.OpenSubKey("Software\HiFiSim\ASA2012", False)

            xPos = dKey.GetValue("X Position", 0)
            yPos = dKey.GetValue("Y Position", 0)

            intspd = dKey.GetValue("PlanSpeed", 120)
            PlanSpeed = intspd

            ' 0,0 is the default when nothing was saved, so it is treated as no position rather
            ' than a real one.
            If Not (xPos = 0 And yPos = 0) And Out_Of_Screen_Bounds(xPos, yPos) = False Then
                mMainUI.StartPosition = Windows.Forms.FormStartPosition.Manual
                mMainUI.Location = New Point(xPos, yPos)
            Else
                ' The fallback centres the form and also shows it, which the saved-position branch
                ' does not do.
                mMainUI.StartPosition = FormStartPosition.CenterScreen
                mMainUI.Location = New Point(100, 100)
                mMainUI.Show()
                mMainUI.WindowState = FormWindowState.Normal
            End If

            sVal = dKey.GetValue("SeekGroundStation", "(None)")
            If Not sVal Is Nothing Then SeekStation = sVal

            intval = 0

            ' Any nonzero value turns a layer on. Stations, VOR/NDBs, METREPs, route, clouds and
            ' precipitation default to on; airports, visibility and winds default to off.
            intval = dKey.GetValue("ShowGroundStations", 1)
            If intval = 0 Then ASAMapImage.Toggle_Stations = False Else ASAMapImage.Toggle_Stations = True

            intval = dKey.GetValue("ShowVorNDBs", 1)
            If intval = 0 Then ASAMapImage.Toggle_VORNDBs = False Else ASAMapImage.Toggle_VORNDBs = True

            intval = dKey.GetValue("ShowMETREPs", 1)
            If intval = 0 Then ASAMapImage.Toggle_METREPs = False Else ASAMapImage.Toggle_METREPs = True

            intval = dKey.GetValue("ShowAirports", 0)
            If intval = 0 Then ASAMapImage.Toggle_Airports = False Else ASAMapImage.Toggle_Airports = True

            intval = dKey.GetValue("ShowRoute", 1)
            If intval = 0 Then ASAMapImage.Toggle_Route = False Else ASAMapImage.Toggle_Route = True

            intval = dKey.GetValue("ShowClouds", 1)
            If intval = 0 Then ASAMapImage.Toggle_Clouds = False Else ASAMapImage.Toggle_Clouds = True

            intval = dKey.GetValue("ShowPrecip", 1)
            If intval = 0 Then ASAMapImage.Toggle_Precip = False Else ASAMapImage.Toggle_Precip = True

            intval = dKey.GetValue("ShowVis", 0)
            If intval = 0 Then ASAMapImage.Toggle_Vis = False Else ASAMapImage.Toggle_Vis = True

            intval = dKey.GetValue("ShowWinds", 0)
            If intval = 0 Then ASAMapImage.Toggle_Winds = False Else ASAMapImage.Toggle_Winds = True

            intval = dKey.GetValue("ViewActive", 0)
            ' Mirrors SaveActiveItems, which stores RadioButton1's state: nonzero checks
            ' RadioButton1, and zero checks RadioButton2.
            If intval = 0 Then mMainUI.RadioButton2.Checked = True Else mMainUI.RadioButton1.Checked = True

            intval = dKey.GetValue("SyncSimTime", 0)
            If intval = 0 Then mMainUI.opt_SyncSimTime.Checked = False Else mMainUI.opt_SyncSimTime.Checked = True

            intval = dKey.GetValue("SyncRealTime", 0)
            If intval = 0 Then mMainUI.opt_SyncReal.Checked = False Else mMainUI.opt_SyncReal.Checked = True

            ' The map is made later, by LoadMapControl, which applies the saved zoom.
            SavedZoomLevel = dKey.GetValue("ZoomLevel", -1)
        Catch e As Exception
        Finally
            ' Runs whether or not reading failed, so the key is released even after an exception
            ' partway through.
            If dKey IsNot Nothing Then dKey.Close()
        End Try

    End Sub

End Class
