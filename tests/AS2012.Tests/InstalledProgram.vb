Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' What an installed program finds, for the 005 tests that run behind the licence check (this file
''' is shared by AS2012.Tests and AS2012.Engine.Tests): the shipped files in the program's folder,
''' which under a test runner is the runner's folder (only those missing are put there), a simulator
''' folder with its registry keys, and the graphics part's shipped default settings placed in the
''' user's application data as an installer does; application data goes
''' to a temp folder. Dispose removes what was made, and what the program wrote into its folder.
''' </summary>
Public Class InstalledProgram
    Implements IDisposable

    Public ReadOnly Tmp As String
    Public ReadOnly Sim As String
    Public ReadOnly SimData As String
    Private ReadOnly createdKeys As New List(Of String)
    Private createdMachineKey As Boolean
    Private ReadOnly placed As New List(Of String)
    Private ReadOnly programFolderBefore As New HashSet(Of String)(Directory.GetFileSystemEntries(Application.StartupPath))

    Public Sub New(ByVal prefix As String)
        Tmp = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        Sim = Path.Combine(Tmp, "FSX") & "/"
        SimData = Path.Combine(Tmp, "FSXAppData") & "/"
    End Sub

    Public Sub Provide(ByVal ParamArray names() As String)
        For Each name In names
            Dim src As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name)
            Dim dst As String = Path.Combine(Application.StartupPath, name)
            If File.Exists(dst) OrElse Directory.Exists(dst) Then Continue For
            If Directory.Exists(src) Then
                FileIO.FileSystem.CopyDirectory(src, dst)
            Else
                File.Copy(src, dst)
            End If
            placed.Add(dst)
        Next
    End Sub

    ''' <summary>A key under HKCU that is set for the test; removeTree is deleted afterwards.</summary>
    Public Function UserKey(ByVal name As String, ByVal removeTree As String) As RegistryKey
        createdKeys.Add(removeTree)
        Return Registry.CurrentUser.CreateSubKey(name)
    End Function

    ''' <summary>The simulator's folders and registry keys, and the graphics part's settings.</summary>
    Public Sub MakeInstalledEnvironment()
        Provide("images", "Images", "Data", "Datafiles", "bluemarble", "CurrentWind.png", "Airports.dat", "VORStations.dat", "NDBStations.dat")
        ' with the folders a theme install writes to
        For Each d In {"Texture", "Effects/texture", "Scenery/World/Texture", "Scenery/Global/Texture", "Sound/precip", "Sound/thunder"}
            Directory.CreateDirectory(Sim & d)
        Next
        Directory.CreateDirectory(SimData)
        File.WriteAllText(Sim & "_cfg.xml", "<cfg/>")
        File.WriteAllText(Sim & "fsx.exe", "")
        File.WriteAllText(SimData & "fsx.CFG", "[MAIN]")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Tmp, "config"))
        Dim hifi As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/HiFi/AS2012"
        Directory.CreateDirectory(hifi)
        ' the program's data folder under its maker's name, where the graphics part's conversions keep
        ' their temp files (the program's own data folder is named by a hidden string here)
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "/DraroFen/AS2012")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "default_config.xml"), hifi & "/default_config.xml", True)
        Dim k = UserKey("Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files", "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave")
        k.SetValue("SAFSX", Sim) : k.SetValue("SAFSXAD", SimData) : k.Close()
        k = UserKey("Software\DraroFen\AS2012", "Software\DraroFen\AS2012")
        k.SetValue("SimPathInUse", Sim) : k.SetValue("SimAppDataPathInUse", SimData) : k.Close()
        If Registry.LocalMachine.OpenSubKey("Software\Microsoft\Microsoft Games\Flight Simulator\10.0") Is Nothing Then createdMachineKey = True
        k = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Microsoft Games\Flight Simulator\10.0")
        k.SetValue("SetupPath", Sim) : k.Close()
    End Sub

    ''' <summary>A file in the program's folder, made empty for the test if it is not there.</summary>
    Public Sub PlaceEmpty(ByVal name As String)
        Dim p As String = Path.Combine(Application.StartupPath, name)
        If File.Exists(p) Then Return
        File.WriteAllText(p, "")
        placed.Add(p)
    End Sub

    ''' <summary>Closes every open modal form on this thread, every half second, and logs its type.</summary>
    Public Shared Function DialogCloser(ByVal log As List(Of String)) As Windows.Forms.Timer
        Dim closer As New Windows.Forms.Timer With {.Interval = 500}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If f.Modal Then
                                            log.Add(f.GetType().Name)
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    ''' <summary>Removes what was made; keepTmp leaves the temp folder for a look by hand.</summary>
    Public Sub Remove(ByVal keepTmp As Boolean)
        For Each k In createdKeys
            Try
                Registry.CurrentUser.DeleteSubKeyTree(k, False)
            Catch ex As Exception
            End Try
        Next
        If createdMachineKey Then Registry.LocalMachine.DeleteSubKeyTree("Software\Microsoft\Microsoft Games\Flight Simulator\10.0", False)
        Try
            If Not keepTmp AndAlso Directory.Exists(Tmp) Then Directory.Delete(Tmp, True)
        Catch ex As Exception
        End Try
        For Each p In Directory.GetFileSystemEntries(Application.StartupPath)
            If Not programFolderBefore.Contains(p) AndAlso Not placed.Contains(p) Then placed.Add(p)
        Next
        For Each p In placed
            Try
                If Directory.Exists(p) Then
                    Directory.Delete(p, True)
                ElseIf File.Exists(p) Then
                    File.Delete(p)
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Remove(False)
    End Sub
End Class
