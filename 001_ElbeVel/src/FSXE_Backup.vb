Imports System.IO
Imports System.Xml

''' <summary>
''' Backs up and restores the simulator files that a theme install overwrites. backup.xml in
''' FSXEAppData lists them relative to FSXPath; each backup is a folder under
''' FSXEBackupAppData\backups holding the copies at the same relative paths. createBackup and
''' restoreBackup return "True" on success and the error text otherwise.
''' </summary>
Public Class FSXE_Backup

    ''' <summary>
    ''' Writes backup.xml from the Default set's data.xml (each Folder's destination and Files) plus
    ''' the files the install builds itself.
    ''' </summary>
    Public Shared Sub CreateXML()
        Dim files As New List(Of String)
        Dim setXml As String = FSXE_Data_Class.FSXEAppData & "\sets\Default\data.xml"
        If File.Exists(setXml) Then
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load(setXml)
            For Each folder As XmlNode In xDoc.SelectNodes("/Texture_Set/*/Folder")
                Dim dest As String = DestinationFolder(folder("destination").InnerText)
                For Each f As XmlNode In folder("Files").ChildNodes
                    If Not files.Contains(dest & f.InnerText) Then files.Add(dest & f.InnerText)
                Next
            Next
        End If
        For Each built As String In {"Texture\cumulus01.bmp", "Texture\cirrus_overcast03.bmp", "Scenery\Global\Texture\AIR_Jetway2.dds", "Scenery\Global\Texture\AIR_Jetway2_lm.dds"}
            If Not files.Contains(built) Then files.Add(built)
        Next
        Dim writer As New XmlTextWriter(FSXE_Data_Class.FSXEAppData & "\backup.xml", Nothing)
        writer.Formatting = Formatting.Indented
        writer.WriteStartDocument()
        writer.WriteStartElement("Backup")
        For Each f As String In files
            writer.WriteElementString("File", f)
        Next
        writer.WriteEndElement()
        writer.WriteEndDocument()
        writer.Close()
    End Sub

    ''' <summary>The simulator folder (relative to FSXPath) for a destination token of the set XML.</summary>
    Private Shared Function DestinationFolder(ByVal destination As String) As String
        Select Case destination
            Case "texture" : Return "Texture\"
            Case "effects" : Return "Effects\"
            Case "effects_texture" : Return "Effects\texture\"
            Case "sound_precip" : Return "Sound\precip\"
            Case "sound_thunder" : Return "Sound\thunder\"
            Case Else : Return "Scenery\World\Texture\"
        End Select
    End Function

    ''' <summary>
    ''' Copies every listed file that exists in the simulator into a new backup folder:
    ''' initial_backup for the first-run backup, otherwise one named by the time.
    ''' </summary>
    Public Shared Function createBackup(ByVal initial As Boolean) As String
        Try
            If Not File.Exists(FSXE_Data_Class.FSXEAppData & "\backup.xml") Then CreateXML()
            Dim name As String = If(initial, "initial_backup", "backup_" & DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss"))
            Dim folder As String = FSXE_Data_Class.FSXEBackupAppData & "\backups\" & name
            Directory.CreateDirectory(folder)
            FSXE_Logging.LogMessage("Creating backup " & name, "createBackupLog.txt")
            Dim xDoc As New XmlDocument
            xDoc.XmlResolver = Nothing
            xDoc.Load(FSXE_Data_Class.FSXEAppData & "\backup.xml")
            For Each f As XmlNode In xDoc.SelectNodes("/Backup/File")
                Dim source As String = FSXE_Data_Class.FSXPath & f.InnerText
                If File.Exists(source) Then
                    Dim dest As String = folder & "\" & f.InnerText
                    Directory.CreateDirectory(dest.Substring(0, dest.LastIndexOfAny({"\"c, "/"c})))
                    File.Copy(source, dest, True)
                    FSXE_Logging.LogMessage("Backed up " & source, "createBackupLog.txt")
                End If
            Next
            FSXE_Logging.LogMessage("Backup " & name & " complete", "createBackupLog.txt")
            Return "True"
        Catch ex As Exception
            FSXE_Logging.LogMessage("Backup failed: " & ex.Message, "createBackupLog.txt")
            Return ex.Message
        End Try
    End Function

    ''' <summary>Copies every file of the named backup back to its place in the simulator.</summary>
    Public Shared Function restoreBackup(ByVal backupName As String) As String
        Try
            Dim folder As String = FSXE_Data_Class.FSXEBackupAppData & "\backups\" & backupName
            Dim root As String = New DirectoryInfo(folder).FullName
            FSXE_Logging.LogMessage("Restoring backup " & backupName, "restoreBackupLog.txt")
            For Each source As String In Directory.GetFiles(root, "*", SearchOption.AllDirectories)
                Dim dest As String = FSXE_Data_Class.FSXPath & source.Substring(root.Length + 1)
                Directory.CreateDirectory(dest.Substring(0, dest.LastIndexOfAny({"\"c, "/"c})))
                File.Copy(source, dest, True)
                FSXE_Logging.LogMessage("Restored " & dest, "restoreBackupLog.txt")
            Next
            FSXE_Logging.LogMessage("Restore of " & backupName & " complete", "restoreBackupLog.txt")
            Return "True"
        Catch ex As Exception
            FSXE_Logging.LogMessage("Restore failed: " & ex.Message, "restoreBackupLog.txt")
            Return ex.Message
        End Try
    End Function
End Class
