Imports System.IO
Imports ElbeVel

''' <summary>
''' Jobs of the theme manager run against a copy of the shipped library and a simulator in a temp folder.
''' The library keeps its state in shared fields, so these tests run one at a time.
''' </summary>
<Collection("ElbeVel shared state")>
Public Class ThemeTests
    Implements IDisposable

    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "elbevel_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        SampleTheme.Build(root)
        FSXE_Data_Class.DisableGFX = False
        FSXE_Data_Class.CurrSelName = "Default"
        FSXE_Texture_Set_Functions.PopCurrSetDetails()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(root, True)
    End Sub

    Private Function Sim(rel As String) As String
        Return (FSXE_Data_Class.FSXPath & rel).Replace("\", "/")
    End Function

    ' Forms under Mono keep to the first thread that makes one, so every install of the run goes
    ' through one message-loop thread.
    Private Shared ui As Control
    Private Shared ReadOnly uiLock As New Object

    Private Shared Function UiThread() As Control
        SyncLock uiLock
            If ui Is Nothing Then
                Dim ready As New Threading.ManualResetEvent(False)
                Dim t As New Threading.Thread(
                    Sub()
                        ui = New Control()
                        ui.CreateControl()
                        ready.Set()
                        Application.Run()
                    End Sub)
                t.IsBackground = True
                t.SetApartmentState(Threading.ApartmentState.STA)
                t.Start()
                ready.WaitOne()
            End If
            Return ui
        End SyncLock
    End Function

    ''' <summary>
    ''' Starts an install the way the Install button does and waits until it reports. A given
    ''' afterStart runs on the message-loop thread right after the start, before the worker can report.
    ''' </summary>
    Private Shared Function RunInstall(Optional afterStart As Action = Nothing) As String
        FSXE_Data_Class.fResult = Nothing
        UiThread().Invoke(New Action(
            Sub()
                FSXE_Texture_Set_Functions.CopyTexturesToFSX()
                If afterStart IsNot Nothing Then afterStart()
            End Sub))
        Dim until As Date = Now.AddSeconds(120)
        While FSXE_Data_Class.fResult Is Nothing And Now < until
            Threading.Thread.Sleep(20)
        End While
        Return FSXE_Data_Class.fResult
    End Function

    ''' <summary>Runs a job on the message-loop thread and closes each error box it shows there.</summary>
    Private Shared Sub RunClosingErrorBoxes(job As Action)
        Dim done As IAsyncResult = UiThread().BeginInvoke(job)
        While Not done.AsyncWaitHandle.WaitOne(100)
            UiThread().BeginInvoke(New Action(
                Sub()
                    For Each box In Application.OpenForms.OfType(Of FSXE_Msg)().Where(Function(f) f.Modal).ToList()
                        box.Close()
                    Next
                End Sub))
        End While
        UiThread().EndInvoke(done)
    End Sub

    <Fact>
    Public Sub New_Theme_Installs_Its_Variants_Into_The_Simulator()
        For Each p In GetType(FSXE_Install_Props).GetProperties()
            p.SetValue(Nothing, False, Nothing)
        Next
        FSXE_Install_Props.InstallParking = True
        FSXE_Install_Props.InstallAirportSigns = True
        FSXE_Install_Props.InstallSkyDay = True
        FSXE_Install_Props.InstallClouds3D = True
        FSXE_Data_Class.cloudSize = 512
        FSXE_Data_Class.cloudOutput = eFSXEOutput.DXT5
        FSXE_Texture_Set_Props.mParking = "Grey"
        FSXE_Texture_Set_Functions.CreateNewSet("Mine", True)
        FSXE_Data_Class.CurrSelName = "Mine"

        Dim r = RunInstall()
        Assert.True(r = "True", r)

        Assert.Equal("Grey", File.ReadAllText(Sim("Texture\AirportParkingSpace.dds")))
        ' the Default variant's packed bitmap, unpacked
        Assert.StartsWith("BM", File.ReadAllText(Sim("Texture\aptsign.bmp")))
        Assert.True(File.Exists(Sim("Texture\sky_afternoon_0.bmp")))
        Assert.True(File.Exists(Sim("Scenery\Global\Texture\AIR_Jetway2_lm.dds")))
        Assert.False(File.Exists(Sim("Texture\halo.bmp")))
        ' 512 DXT5 with its mip chain: 74 header bytes and 349520 bytes of blocks.
        Assert.InRange(New FileInfo(Sim("Texture\cumulus01.bmp")).Length, 349594L, 349595L)
        ' The library keeps its files packed once installed from.
        Assert.True(File.Exists((FSXE_Data_Class.AppPath & "\Data\Airports\airport_parking_space\Grey\AirportParkingSpace.ddsgfx").Replace("\", "/")))
        Assert.Contains("Theme Mine installed successfully", File.ReadAllText((FSXE_Data_Class.FSXEAppData & "\InstallThemeLog.txt").Replace("\", "/")))
    End Sub

    ''' <summary>Creates and selects the theme "Mine", which installs only its Grey parking.</summary>
    Private Shared Sub SelectNewParkingOnlySet()
        For Each p In GetType(FSXE_Install_Props).GetProperties()
            p.SetValue(Nothing, False, Nothing)
        Next
        FSXE_Install_Props.InstallParking = True
        FSXE_Texture_Set_Props.mParking = "Grey"
        FSXE_Texture_Set_Functions.CreateNewSet("Mine", True)
        FSXE_Data_Class.CurrSelName = "Mine"
    End Sub

    <Fact>
    Public Sub Install_Without_A_Cumulus_Screenshot_Still_Installs()
        SelectNewParkingOnlySet()
        Directory.Delete((FSXE_Data_Class.AppPath & "\Data\Clouds\cumulus\Default\screenshots").Replace("\", "/"), True)

        ' A listener added after the library's own completed handler runs only if that one ends
        ' without an error (Mono drops the error itself; Windows shows it as a crash).
        Dim completed As Boolean = False
        Dim r = RunInstall(Sub() AddHandler FSXE_Texture_Set_Functions.InstallThread.RunWorkerCompleted, Sub(s, a) completed = True)
        Assert.True(r = "True", r)
        Assert.Equal("Grey", File.ReadAllText(Sim("Texture\AirportParkingSpace.dds")))
        ' no preview was drawn, and the completed handler still ends
        UiThread().Invoke(New Action(Sub() Return))
        Assert.True(completed)
    End Sub

    <Fact>
    Public Sub Install_That_Stops_Before_Its_Steps_Reports_The_Failure()
        SelectNewParkingOnlySet()
        Assert.Equal("True", RunInstall())
        ' The install log cannot be written: a folder stands where the log file goes.
        Dim log As String = (FSXE_Data_Class.FSXEAppData & "\InstallThemeLog.txt").Replace("\", "/")
        File.Delete(log)
        Directory.CreateDirectory(log)

        Dim r = RunInstall()
        Assert.False(r = "True", "the earlier install's result")
        ' The set is loaded again, not queued for an install.
        FSXE_Texture_Set_Props.mParking = "Default"
        FSXE_Texture_Set_Functions.PopCurrSetDetails()
        Assert.Equal("Grey", FSXE_Texture_Set_Props.mParking)
    End Sub

    <Fact>
    Public Sub Install_Builds_Water_Waves_Through_ImageTool()
        ' The conversions use the host program's data folder for their temp files.
        Dim hostData As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DraroFen", "AS2012")
        Dim madeHostData As Boolean = Not Directory.Exists(hostData)
        Directory.CreateDirectory(hostData)
        For Each p In GetType(FSXE_Install_Props).GetProperties()
            p.SetValue(Nothing, False, Nothing)
        Next
        FSXE_Install_Props.InstallWaterWaves = True
        FSXE_Data_Class.wavesOutput = eFSXEOutput.DXT5
        FSXE_Data_Class.wavesSize = 64
        Dim r = RunInstall()
        Assert.True(r = "True", r)
        Dim wave As Byte() = File.ReadAllBytes(Sim("Texture\OceanHeight20FieldLayer4.dds"))
        Assert.Equal("DDS DXT1", Text.Encoding.ASCII.GetString(wave, 0, 4) & Text.Encoding.ASCII.GetString(wave, 84, 4))
        ' 64 x 64 DXT1 with mips down to 1 x 1: 128 header bytes and 2744 bytes of blocks.
        Assert.Equal(128 + 2744, wave.Length)
        If madeHostData Then Directory.Delete(hostData)
    End Sub

    <Fact>
    Public Sub Validate_Files_Counts_And_Logs_A_Missing_Texture()
        Assert.Equal(0, FSXE_File_Variations_Check.CheckFiles())
        File.Delete((FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Moon\Default\moon3.bmpgfx").Replace("\", "/"))
        Assert.Equal(1, FSXE_File_Variations_Check.CheckFiles())
        Assert.Contains("moon3.bmp", File.ReadAllText((FSXE_Data_Class.FSXEAppData & "\missingFileListLog.txt").Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub First_Start_Writes_Catalogue_Default_Theme_And_Initial_Backup()
        Dim appData As String = FSXE_Data_Class.FSXEAppData.Replace("\", "/")
        Directory.Delete(appData & "/sets", True)
        File.WriteAllText(Sim("Texture\moon1.bmp"), "sim's own moon")
        Dim keyName As String = "Software\DraroFen\AS2012"
        Dim madeKey As Boolean = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName) Is Nothing
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyName).Close()
        Try
            FSXE_Startup_Checks.StartupChecks()
        Finally
            If madeKey Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(keyName)
        End Try
        Assert.Contains("<varName>Grey</varName>", File.ReadAllText(appData & "/WxVariants.xml"))
        Assert.Contains("<variant>Default</variant>", File.ReadAllText(appData & "/sets/Default/data.xml"))
        Assert.Contains("Texture\moon1.bmp", File.ReadAllText(appData & "/backup.xml"))
        Assert.Equal("sim's own moon", File.ReadAllText((FSXE_Data_Class.FSXEBackupAppData & "\backups\initial_backup\Texture\moon1.bmp").Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub Backup_Then_Restore_Brings_Back_The_Simulator_Files()
        Dim target As String = Sim("Texture\aptsign.bmp")
        File.WriteAllText(target, "original")
        FSXE_Backup.CreateXML()
        Assert.Equal("True", FSXE_Backup.createBackup(False))
        File.WriteAllText(target, "theme")
        Dim name As String = New DirectoryInfo((FSXE_Data_Class.FSXEBackupAppData & "\backups").Replace("\", "/")).GetDirectories()(0).Name
        Assert.Equal("True", FSXE_Backup.restoreBackup(name))
        Assert.Equal("original", File.ReadAllText(target))
        Assert.NotEqual("True", FSXE_Backup.restoreBackup("no_such_backup"))
    End Sub

    <Fact>
    Public Sub Randomize_Picks_One_Variant_Per_Texture_And_Logs_It()
        Dim names = GetType(FSXE_Texture_Set_Props).GetProperties().Where(Function(p) p.PropertyType Is GetType(String)).ToList()
        For Each p In names
            p.SetValue(Nothing, Nothing, Nothing)
        Next
        FSXE_Randomize.RandomizeTextures()
        Dim dataRoot As String = FSXE_Data_Class.AppPath & "\Data\"
        Dim choices As Integer = 0
        For Each p In names.Where(Function(n) Not n.Name.EndsWith("Path"))
            Dim v = CStr(p.GetValue(Nothing, Nothing))
            Dim folder = CStr(GetType(FSXE_Texture_Set_Props).GetProperty(p.Name & "Path").GetValue(Nothing, Nothing))
            Assert.True(Directory.Exists((folder & v).Replace("\", "/")), p.Name & " -> " & folder & v)
            choices += 1
        Next
        Assert.True(FSXE_Texture_Set_Props.IsDirty)
        Dim log = File.ReadAllLines((FSXE_Data_Class.FSXEAppData & "\RandomizeLog.txt").Replace("\", "/"))
        Assert.Equal(choices, log.Count(Function(l) l.EndsWith(") selected")))
    End Sub

    <Fact>
    Public Sub Recolour_Makes_A_New_Variant_From_An_Existing_One()
        Dim skyDay As String = FSXE_Data_Class.AppPath & "\Data\Sky\Day\"
        ' one coloured image in place of the shipped blank
        File.Delete((skyDay & "Default\sky_afternoon_0.bmpgfx").Replace("\", "/"))
        Using bmp As New Bitmap(1, 1)
            bmp.SetPixel(0, 0, Color.FromArgb(40, 90, 200))
            bmp.Save((skyDay & "Default\sky_afternoon_0.bmp").Replace("\", "/"), Imaging.ImageFormat.Bmp)
        End Using
        FSXE_Texture_Set_Functions.Generate_Color_Variant("Default", skyDay, 1.0, 0.0, 1.0, "Mono")
        Dim packed As String = (skyDay & "Mono\sky_afternoon_0.bmpgfx").Replace("\", "/")
        Assert.True(File.Exists(packed))
        Assert.True(File.Exists((skyDay & "Mono\custom.flag").Replace("\", "/")))
        Dim plain As String = FSImaging.Crypt.CryptFileProcess(packed)
        Dim c As Color
        Using bmp As New Bitmap(plain)
            c = bmp.GetPixel(0, 0)
        End Using
        Assert.True(c.R = c.G And c.G = c.B, "saturation 0 gives grey, got " & c.ToString)
        Assert.Contains("Mono", FSXE_Texture_Set_Functions.getDirNames("Day", "Sky"))
    End Sub

    <Fact>
    Public Sub Failed_Catalogue_Update_Keeps_The_Saved_Ratings()
        FSXE_WxVariants.CreateWxVariantsXml()
        FSXE_Wx_influenced_Props.TextureCategory = "Airports"
        FSXE_Wx_influenced_Props.TextureType = "parking"
        FSXE_Wx_influenced_Props.TextureVariant = "Grey"
        FSXE_Wx_influenced_Props.CloudCover = 9
        FSXE_WxVariants.UpdateWxVariantsXml()
        Assert.Equal(9, FSXE_Wx_Influenced.popWxTextureArray("Airports", "parking", "Grey", "WxVariants.xml")(0))
        ' A library folder gone: the next rebuild fails at the first texture.
        Directory.Delete((FSXE_Data_Class.AppPath & "\Data\Airports\aptsign").Replace("\", "/"), True)
        FSXE_Wx_influenced_Props.TextureVariant = "Default"
        FSXE_Wx_influenced_Props.CloudCover = 3
        RunClosingErrorBoxes(AddressOf FSXE_WxVariants.UpdateWxVariantsXml)
        Assert.Equal(9, FSXE_Wx_Influenced.popWxTextureArray("Airports", "parking", "Grey", "WxVariants.xml")(0))
    End Sub

    <Fact>
    Public Sub Weather_Picks_Take_Default_Where_No_Variant_Is_Left_To_Weigh()
        ' Calm, clear weather (every reading 0). Grey parking is rated 0 throughout, so it weighs
        ' 100; every other variant keeps the starting rating of 5, which weighs 0.
        FSXE_WxVariants.CreateWxVariantsXml()
        FSXE_Wx_influenced_Props.TextureCategory = "Airports"
        FSXE_Wx_influenced_Props.TextureType = "parking"
        FSXE_Wx_influenced_Props.TextureVariant = "Grey"
        FSXE_Wx_influenced_Props.CloudCover = 0
        FSXE_Wx_influenced_Props.Visibility = 0
        FSXE_Wx_influenced_Props.SurfaceWind = 0
        FSXE_Wx_influenced_Props.AloftWind = 0
        FSXE_Wx_influenced_Props.RainIntensity = 0
        FSXE_Wx_influenced_Props.SnowIntensity = 0
        FSXE_WxVariants.UpdateWxVariantsXml()
        FSXE_Wx_influenced_Props.ASXCloudCover = 0
        FSXE_Wx_influenced_Props.ASXVisibility = 0
        FSXE_Wx_influenced_Props.ASXSurfaceWind = 0
        FSXE_Wx_influenced_Props.ASXAloftWind = 0
        FSXE_Wx_influenced_Props.ASXRainIntensity = 0
        FSXE_Wx_influenced_Props.ASXSnowIntensity = 0
        FSXE_Data_Class.bASXSkyScapeMode = False
        ' The asphalt runway (picked next after parking) has its only variant prevented.
        File.WriteAllText((FSXE_Data_Class.FSXEAppData & "\prevented.cfg").Replace("\", "/"), "Airports\runway12\Default" & vbCrLf)
        RunClosingErrorBoxes(AddressOf FSXE_Wx_Influenced.InstallWxInfluenced)
        Assert.Equal("Grey", FSXE_Texture_Set_Props.mParking)
        ' Every other pick is Default, in its own texture's folder (Grey is a parking variant only).
        For Each p In GetType(FSXE_Texture_Set_Props).GetProperties().Where(Function(n) n.PropertyType Is GetType(String) AndAlso Not n.Name.EndsWith("Path"))
            Dim v = CStr(p.GetValue(Nothing, Nothing))
            Dim folder = CStr(GetType(FSXE_Texture_Set_Props).GetProperty(p.Name & "Path").GetValue(Nothing, Nothing))
            If p.Name <> "mParking" Then Assert.True(v = "Default", p.Name & " -> " & v)
            Assert.True(Directory.Exists((folder & v).Replace("\", "/")), p.Name & " -> " & folder & v)
        Next
    End Sub

    <Fact>
    Public Sub Rating_Boxes_Read_Text_That_Is_No_Number_As_Zero()
        Dim levels As Integer() = Nothing
        UiThread().Invoke(New Action(
            Sub()
                Using dlg As New FSXE_Update_Wx_Influenced_Dialog
                    For Each box In {"txt_AvgCloudCover", "txt_AvgVisibility", "txt_AvgSurfaceWind", "txt_AvgAloftWind", "txt_AvgRainIntensity", "txt_AvgSnowIntensity"}
                        dlg.Controls.Find(box, True)(0).Text = "5"
                        dlg.Controls.Find(box, True)(0).Text = "ab"
                    Next
                    levels = {dlg.CloudCover, dlg.Visibility, dlg.SurfaceWind, dlg.AloftWind, dlg.RainIntensity, dlg.SnowIntensity}
                End Using
            End Sub))
        Assert.Equal({0, 0, 0, 0, 0, 0}, levels)
    End Sub
End Class
