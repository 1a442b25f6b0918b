Imports System.IO
Imports ElbeVel

''' <summary>
''' A copy of the texture library the program ships (built beside the tests from 001_ElbeVel/data,
''' with the ImageTool stand-in in Data\Sky\Night), a second parking variant, Grey, and a
''' simulator, in a temp folder.
''' </summary>
Public Module SampleTheme
    Public Function Build(root As String) As String
        FSXE_Data_Class.autoScaleSize = 1
        FSXE_Data_Class.AppPath = root & "\app"
        FSXE_Data_Class.FSXEAppData = root & "\appdata"
        FSXE_Data_Class.FSXEBackupAppData = root & "\local"
        FSXE_Data_Class.FSXPath = root & "\sim\"
        FSXE_Data_Class.FSXAppData = root & "\simdata\"
        For Each d In {"appdata", "local\backups", "simdata", "sim\Texture", "sim\Scenery\World\Texture",
                       "sim\Scenery\Global\Texture", "sim\Effects\texture", "sim\Sound\precip", "sim\Sound\thunder"}
            Directory.CreateDirectory(root & "\" & d)
        Next
        File.WriteAllText(root & "\sim\fsx.exe", "")
        File.WriteAllText(root & "\simdata\fsx.CFG", "[GRAPHICS]" & vbCrLf & "TEXTURE_MAX_LOAD=4096" & vbCrLf)
        FSXE_FullSetXml.CreateFullSet("Default", True)
        FileIO.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data"), root & "/app/Data")
        FileIO.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images"), root & "/app/Images")
        ' Grey: the Default parking variant with its own packed AirportParkingSpace.dds ("Grey")
        Dim grey As String = root & "/app/Data/Airports/airport_parking_space/Grey/"
        FileIO.FileSystem.CopyDirectory(root & "/app/Data/Airports/airport_parking_space/Default", grey)
        File.WriteAllText(grey & "AirportParkingSpace.dds", "Grey")
        FSImaging.Crypt.CryptFileProcess(grey & "AirportParkingSpace.dds")
        File.Delete(grey & "AirportParkingSpace.dds")
        Return root
    End Function
End Module
