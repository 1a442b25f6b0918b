' Checks the installed texture data against the catalogue in the default set's data.xml and counts
' what is missing. CheckFiles walks each category node and CheckCategories walks each texture
' under it. CheckFilesExist turns a texture node into a folder path, a list of variant folders and
' a list of expected file names, and CheckVariants tests each variant for those files and for
' large screenshots. Each gap is written as one line to missingFileListLog.txt and adds one to the
' shared missingCount, which CheckFiles resets at the start and returns at the end. Missing
' folders are not counted: the directory listings raise exceptions instead.
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml


<System.Reflection.Obfuscation(Feature:="renaming", applyToMembers:=True)> _
Public Class FSXE_File_Variations_Check

    ''' <summary>
    ''' Shared tally of missing items, reset by CheckFiles and incremented by CheckVariants, so two
    ''' checks running at once would mix their totals.
    ''' </summary>
    Private Shared missingCount As Integer

    ''' <summary>
    ''' Returns the number of missing items, for example a variant lacking two of its six files and
    ''' having no large jpg adds three.
    ''' </summary>
    Public Shared Function CheckFiles() As Integer

        'reads the data.xml file to get the list of texture categories
        'for each category, check the files of each of its textures
        'compare files present for each variant to what's expected
        'log the missing files and return their count

        Dim myCatPath As String

        Dim varCount As Integer
        Dim doc As New XmlDocument
        ' With no resolver, loading data.xml does not fetch external DTDs or entities it
        ' references.
        doc.XmlResolver = Nothing
        doc.Load(FSXE_Data_Class.FSXEAppData & "\sets\Default\data.xml")
        ' Takes the third top-level node as the category container, so data.xml must keep two
        ' top-level nodes ahead of it or the wrong node is used.
        Dim catnode As XmlNode = doc.ChildNodes(2)

        Dim variationNode As XmlNode

        varCount = catnode.ChildNodes.Count
        missingCount = 0

        For z As Integer = 0 To varCount - 1
            variationNode = catnode.ChildNodes(z)
            ' Both cloud categories share the single Clouds data folder.
            If variationNode.LocalName = "Cirrus_Clouds" Or variationNode.LocalName = "Solid_Clouds" Then
                myCatPath = "Clouds"
            Else
                myCatPath = variationNode.LocalName
            End If
            CheckCategories(variationNode, myCatPath)
        Next

        Return missingCount

    End Function

    Private Shared Sub CheckCategories(catNode As XmlNode, catName As String)

        'catname is the local name of the catnode, or clouds for cirrus clouds and solid clouds
        'for each childnode (<texture name="clouds_stratus_white">)
        'check its files, passing the local node and the catname

        Dim myNode As XmlNode
        Dim textureCount As Integer

        textureCount = catNode.ChildNodes.Count
        For c As Integer = 0 To textureCount - 1
            myNode = catNode.ChildNodes(c)
            CheckFilesExist(catName, myNode)
        Next

    End Sub

    Private Shared Sub CheckFilesExist(catName As String, mNode As XmlNode)

        'build path of catname/texture folder
        'this is name of folder inside catpath, containing the variants

        'load all variant folder names into variationslist()
        'combine all strings in the sourcefiles node to a string array, fileslist()
        'check the files of each variant and log the missing ones

        Dim myCount As Integer
        Dim a As Integer
        Dim variationsList() As String = Nothing
        Dim filesList() As String = Nothing
        Dim missingFiles() As String = Nothing
        Dim myDownloadedDir As DirectoryInfo
        Dim numVariants As Integer
        Dim folderPath As String
        Dim sourceFilesNode As XmlNode
        Dim defaultTextureCat As String

        If mNode.ChildNodes(0).InnerText = "fx_2" Then
            defaultTextureCat = "strobe"
        ElseIf mNode.ChildNodes(0).InnerText = "spotlight" Then
            defaultTextureCat = "spot"
        ElseIf mNode.ChildNodes(0).InnerText = "parking" Then
            defaultTextureCat = "airport_parking_space"
        Else
            defaultTextureCat = mNode.ChildNodes(0).InnerText
        End If

        ' The data folder is spelled Road_And_Rail while the XML category is Roads_And_Rail, so
        ' the name is mapped before any path is built.
        Select Case catName
            Case "Roads_And_Rail"
                catName = "Road_And_Rail"

        End Select
        ' The folder name under the category comes from the texture node's third child element,
        ' giving AppPath\Data\category\that text.
        defaultTextureCat = mNode.ChildNodes(2).InnerText
        folderPath = FSXE_Data_Class.AppPath & "\Data\" & catName & "\" & defaultTextureCat
        myDownloadedDir = New DirectoryInfo(folderPath)
        ' Each subfolder is one variant and the array grows one slot per folder; with no
        ' subfolders it stays Nothing and no variant is checked, while a missing texture folder
        ' makes GetDirectories throw.
        For Each folder As DirectoryInfo In myDownloadedDir.GetDirectories
            'get folders
            If numVariants = 0 Then
                ReDim variationsList(0)
                variationsList(0) = folder.Name
            Else
                ReDim Preserve variationsList(numVariants)
                variationsList(numVariants) = folder.Name
            End If
            numVariants = numVariants + 1
        Next
        ' The sixth child element lists the expected file names, one per child node; if it is
        ' empty, filesList stays Nothing and CheckVariants only checks screenshots.
        sourceFilesNode = mNode.ChildNodes(5)
        For myCount = 0 To sourceFilesNode.ChildNodes.Count - 1
            If myCount = 0 Then
                ReDim filesList(0)
            Else
                ReDim Preserve filesList(myCount)
            End If
            filesList(myCount) = sourceFilesNode.ChildNodes(myCount).InnerText
        Next


        ' Only names exactly equal to stratus, wispy or cumulus get a fixed list of 6, 12 or 14
        ' files in place of the XML one; a name that merely contains a word, such as
        ' clouds_stratus_white, passes the outer test but matches no Case and keeps the XML list.
        If defaultTextureCat.ToLower.Contains("stratus") Or _
        defaultTextureCat.ToLower.Contains("wispy") Or _
        defaultTextureCat.ToLower.Contains("cumulus") Then
            Select Case defaultTextureCat.ToLower
                Case "stratus"
                    ReDim filesList(5)
                    filesList(0) = "texture1.bmp"
                    filesList(1) = "texture2.bmp"
                    filesList(2) = "texture3.bmp"
                    filesList(3) = "texture_alpha1.bmp"
                    filesList(4) = "texture_alpha2.bmp"
                    filesList(5) = "texture_alpha3.bmp"
                Case "wispy"
                    ReDim filesList(11)
                    filesList(0) = "texture1.bmp"
                    filesList(1) = "texture2.bmp"
                    filesList(2) = "texture3.bmp"
                    filesList(3) = "texture4.bmp"
                    filesList(4) = "texture5.bmp"
                    filesList(5) = "texture6.bmp"

                    filesList(6) = "texture_alpha1.bmp"
                    filesList(7) = "texture_alpha2.bmp"
                    filesList(8) = "texture_alpha3.bmp"
                    filesList(9) = "texture_alpha4.bmp"
                    filesList(10) = "texture_alpha5.bmp"
                    filesList(11) = "texture_alpha6.bmp"
                Case "cumulus"
                    ReDim filesList(13)
                    filesList(0) = "texture1.bmp"
                    filesList(1) = "texture2.bmp"
                    filesList(2) = "texture3.bmp"
                    filesList(3) = "texture4.bmp"
                    filesList(4) = "texture5.bmp"
                    filesList(5) = "texture6.bmp"
                    filesList(6) = "texture7.bmp"
                    filesList(7) = "texture_alpha1.bmp"
                    filesList(8) = "texture_alpha2.bmp"
                    filesList(9) = "texture_alpha3.bmp"
                    filesList(10) = "texture_alpha4.bmp"
                    filesList(11) = "texture_alpha5.bmp"
                    filesList(12) = "texture_alpha6.bmp"
                    filesList(13) = "texture_alpha7.bmp"
            End Select
        End If

        ' Expected names on disk carry a gfx suffix, so texture1.bmp is looked for as
        ' texture1.bmpgfx; names already ending in gfx are left as they are.
        If filesList IsNot Nothing Then
            For a = 0 To filesList.Length - 1
                If Not filesList(a).EndsWith("gfx") Then
                    filesList(a) = filesList(a) & "gfx"
                End If
            Next
        End If

        CheckVariants(catName, defaultTextureCat, variationsList, filesList, missingFiles)
        ReDim variationsList(0)
        variationsList = Nothing
        ReDim filesList(0)
        filesList = Nothing
        sourceFilesNode = Nothing

    End Sub


    Private Shared Sub CheckVariants(ByVal catName As String, ByVal textureCat As String, ByVal varArray() As String, ByVal fileList() As String, ByVal missingFiles() As String)
        If varArray IsNot Nothing Then
            For v As Integer = 0 To varArray.Length - 1
                If fileList IsNot Nothing Then
                    For g As Integer = 0 To fileList.Length - 1
                        Dim PreviewPath As String
                        ' Path matches the folder walked in CheckFilesExist with the variant and
                        ' file appended: AppPath\Data\category\texture\variant\file.
                        PreviewPath = FSXE_Data_Class.AppPath & "\Data\" & catName & "\" & textureCat & "\" & varArray(v) & "\" & fileList(g)
                        If Not File.Exists(PreviewPath) Then

                            Dim passFlag As Boolean = False
                            'if the file is default, and it's from colourtropical, check if it is present in default/
                            If textureCat.ToLower.Contains("colortropical") Then
                                Dim myDefaultPath As String = FSXE_Data_Class.AppPath & "\Data\" & catName & "\" & textureCat & "\Default\" & fileList(g)
                                If File.Exists(myDefaultPath) Then
                                    passFlag = True
                                End If
                            End If
                            If passFlag = False Then
                                ' One line per missing file, with semicolon-separated fields
                                ' texture;variant;file.
                                FSXE_Logging.LogMessage("File missing is: " & textureCat & ";" & varArray(v) & ";" & fileList(g), "missingFileListLog.txt")
                                missingCount = missingCount + 1
                            End If
                        End If
                    Next
                End If
                If Not catName = "Sounds" Or True Then
                    Dim screenShotsPath As String = FSXE_Data_Class.AppPath & "\Data\" & catName & "\" & textureCat & "\" & varArray(v) & "\screenshots\large"

                    Dim myss As String
                    Dim img As String
                    Dim a As Integer
                    myss = screenShotsPath

                    ' Counts files whose name ends in lowercase jpg; Directory.GetFiles throws if
                    ' screenshots\large is absent, which ends the whole check.
                    For Each img In Directory.GetFiles(myss)
                        If Right(img, 3) = "jpg" Then
                            a = a + 1
                        End If
                    Next

                    ' A variant with no large jpg counts as one missing item, however many
                    ' screenshots it lacks.
                    If a < 1 Then
                        FSXE_Logging.LogMessage("There are no large screenshots: " & textureCat & ";" & varArray(v), "missingFileListLog.txt")
                        missingCount = missingCount + 1
                    End If

                    ' In VB a local declared without an initializer inside a loop keeps its value
                    ' across iterations, so this reset stops the next variant from starting with
                    ' this count.
                    a = 0
                Else
                    Dim passFlag As Boolean = File.Exists(FSXE_Data_Class.AppPath & "\Data\" & catName & "\" & textureCat & "\" & varArray(v) & "\preview\preview.wav")
                    If passFlag = False Then
                        FSXE_Logging.LogMessage("File missing is: " & textureCat & ";" & varArray(v) & ";" & "preview.wav", "missingFileListLog.txt")
                        missingCount = missingCount + 1
                    End If
                    passFlag = False
                End If
            Next
        End If

    End Sub

End Class
