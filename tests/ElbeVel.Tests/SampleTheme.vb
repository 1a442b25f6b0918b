Imports System.IO
Imports System.Xml
Imports ElbeVel

''' <summary>
''' Builds a small texture library and simulator in a temp folder: every folder the Default set
''' names gets two variants (Default and Grey) holding tiny images under the file names the set
''' lists, the cloud tiles and alpha masks the install builds from, and screenshots.
''' </summary>
Public Module SampleTheme
    Public ReadOnly Variants As String() = {"Default", "Grey"}

    Public Function Build(root As String) As String
        FSXE_Data_Class.autoScaleSize = 1
        FSXE_Data_Class.AppPath = root & "\app"
        FSXE_Data_Class.FSXEAppData = root & "\appdata"
        FSXE_Data_Class.FSXEBackupAppData = root & "\local"
        FSXE_Data_Class.FSXPath = root & "\sim\"
        FSXE_Data_Class.FSXAppData = root & "\simdata\"
        For Each d In {"app\Data", "app\Images", "appdata", "local\backups", "simdata", "sim\Texture", "sim\Scenery\World\Texture",
                       "sim\Scenery\Global\Texture", "sim\Effects\texture", "sim\Sound\precip", "sim\Sound\thunder"}
            Directory.CreateDirectory(root & "\" & d)
        Next
        File.WriteAllText(root & "\sim\fsx.exe", "")
        File.WriteAllText(root & "\simdata\fsx.CFG", "[GRAPHICS]" & vbCrLf & "TEXTURE_MAX_LOAD=4096" & vbCrLf)
        FSXE_FullSetXml.CreateFullSet("Default", True)
        Dim doc As New XmlDocument
        doc.Load(FSXE_Data_Class.FSXEAppData & "\sets\Default\data.xml")
        For Each folder As XmlNode In doc.SelectNodes("/Texture_Set/*/Folder")
            Dim dir As String = FSXE_Data_Class.AppPath & "\Data\" & folder("directory").InnerText & "\" & folder("sub_directory").InnerText
            For Each v In Variants
                Dim vdir As String = dir & "\" & v
                Dim files As New List(Of String)
                For Each f As XmlNode In folder("Files").ChildNodes
                    files.Add(f.InnerText)
                Next
                Select Case folder("Name").InnerText
                    Case "cumulus", "stratus", "wispy"
                        For i = 1 To 7
                            files.Add("texture" & i & ".bmp") : files.Add("texture_alpha" & i & ".bmp")
                        Next
                    Case "cirrus"
                        For Each f In files.ToArray()
                            files.Add(f.Replace(".bmp", "_alpha.bmp"))
                        Next
                    Case "parking"
                        files.Add("AIR_Jetway2.dds") : files.Add("AIR_Jetway2_lm.dds")
                End Select
                For Each f In files
                    Image(vdir & "\" & f, v, 8)
                Next
                For Each s In {"Screenshots\Small", "screenshots\small", "screenshots\large"}
                    Image(vdir & "\" & s & "\shot.jpg", v, 64)
                Next
            Next
        Next
        Image(FSXE_Data_Class.AppPath & "\Images\cirrus_overcast03.bmp", "Default", 8)
        Image(FSXE_Data_Class.AppPath & "\Data\NoScreenSmall.jpg", "Default", 64)
        Image(FSXE_Data_Class.AppPath & "\Data\NoScreenLarge.jpg", "Default", 64)
        File.WriteAllText(FSXE_Data_Class.FSXEAppData & "\default_config.xml",
            "<?xml version=""1.0"" encoding=""utf-8""?><configuration><appSettings>" &
            "<add key=""FSXPath"" value=""" & FSXE_Data_Class.FSXPath & """ /><add key=""FSXAppData"" value=""" & FSXE_Data_Class.FSXAppData & """ />" &
            "<add key=""CurrInstalledSet"" value=""Default"" /><add key=""IgnoreSave"" value=""False"" /><add key=""CloudSize"" value=""512"" />" &
            "<add key=""CloudOutput"" value=""1"" /><add key=""CirrusSize"" value=""512"" /><add key=""WavesSize"" value=""512"" /><add key=""WaterSize"" value=""512"" />" &
            "</appSettings></configuration>")
        Return root
    End Function

    ''' <summary>The colour every sample image of a variant is painted with.</summary>
    Public Function VariantColor(v As String) As Color
        Return If(v = "Grey", Color.FromArgb(128, 128, 128), Color.FromArgb(40, 90, 200))
    End Function

    Private Sub Image(path As String, v As String, size As Integer)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path.Replace("\", "/")))
        Using bmp As New Bitmap(size, size)
            Using g = Graphics.FromImage(bmp)
                g.Clear(VariantColor(v))
                g.FillRectangle(Brushes.White, 0, 0, size \ 4, size \ 4)
            End Using
            bmp.Save(path.Replace("\", "/"), If(path.EndsWith(".jpg"), Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Bmp))
        End Using
    End Sub
End Module
