' Runs the application's startup preparation and loads its settings into the shared fields
' imported from FSXE_Data_Class. StartupChecks deletes three log files, recreates missing XML and
' default-theme data, makes a first backup if none exists, reads the install config, and then runs
' a one-time set update gated by a registry flag. PopAppSettings fills the output, size and path
' settings from config.xml, using fixed defaults for absent keys, and lets two registry values
' override the two paths. StartupChecks uses FSXPath and FSXAppData as they stand, and
' PopAppSettings is what assigns them here.
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Imports ElbeVel.FSXE_Data_Class
Imports ElbeVel.FSXE_Logging


<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> Public Class FSXE_Startup_Checks
	Public Shared Sub StartupChecks()
		' Remove error log to prevent constant file size growth
		If File.Exists(FSXEAppData & "\error_log.txt") Then Kill(FSXEAppData & "\error_log.txt")
		' The other two logs are removed the same way. File.Exists returns False when FSXEAppData
		' itself is missing, so no deletion is attempted before CheckBackupXml creates that
		' folder.
		If File.Exists(FSXEAppData & "\ConversionsLog.txt") Then Kill(FSXEAppData & "\ConversionsLog.txt")
		If File.Exists(FSXEAppData & "\missingFileListLog.txt") Then Kill(FSXEAppData & "\missingFileListLog.txt")

		' WxVariants.xml is generated only when absent, so an existing file is left untouched at
		' startup.
		If Not File.Exists(FSXEAppData & "\WxVariants.xml") Then
			FSXE_WxVariants.CreateWxVariantsXml()
		End If

		' Check for an ASX File for GenX Converter
		If File.Exists(FSXAppData & "as2012-wx-info.dat") Then
			' FSXAppData is joined with no separator, so it must end in a backslash, which both
			' the registry override and the default in PopAppSettings provide. This routine only
			' ever sets the flag to True.
			bASXFileValid = True
		End If

		' The checks run in this order: default theme data, then backup.xml, then the initial
		' backup, then install config, and each creates only what is missing.
		LogMessage("Checking Default Theme Exists", "Graphics_Log.txt")
		CheckDefaultSet()
		LogMessage("Checking Backup Xml Exists", "Graphics_Log.txt")
		CheckBackupXml()
		LogMessage("Checking Initial Backup Has Been Carried Out", "Graphics_Log.txt")
		CheckInitialBackup()
		'lets load some install config properties
		LogMessage("Populating Theme Installation Config", "Graphics_Log.txt")
		FSXE_Install_Config.ReadInstallConfig()

		' A path starting with two backslashes is a network share, so "\\host\share\" gives True
		' and "C:\Sim\" gives False.
		bFSXNonLocal = CBool(IIf(Mid(FSXPath, 1, 2) = "\\", True, False))

		'Check for Updates. 
		CheckUpdateValue()
	End Sub

	''' <summary>
	''' The key is opened writable so RunOnce can be written back after the update.
	''' </summary>
	Private Shared Sub CheckUpdateValue()
		Dim key As RegistryKey
		key = Registry.CurrentUser.OpenSubKey("Software\DraroFen\AS2012", True)

		' An absent RunOnce value reads as "True", so a fresh profile runs the update on its first
		' start.
		If key.GetValue("RunOnce", "True") = "True" Then
			Try
				FSXE_FullSetXml.UpdateSetXmls()
				' RunOnce is cleared only after UpdateSetXmls returns without throwing, so a
				' failed update is retried on the next startup, and the exception is swallowed.
				key.SetValue("RunOnce", "False")
			Catch ex As Exception
				' when we run with no data/xml/appsetting files
			End Try
		End If
		key.Close()
	End Sub

	''' <summary>
	''' There are three cases: no Default folder calls CreateFullSet with True; a folder with no
	''' data.xml, or with an empty one, calls it with False.
	''' </summary>
	Private Shared Sub CheckDefaultSet()
		Dim DefaultPath As String = FSXEAppData & "\sets\Default"
		Dim spath As String = DefaultPath & "\data.xml"


		If Directory.Exists(DefaultPath) Then
			If File.Exists(spath) Then
				' A data.xml of 0 bytes counts as missing and is rebuilt, while any non-empty file
				' is kept as is.
				If New FileInfo(spath).Length = 0 Then FSXE_FullSetXml.CreateFullSet("Default", False)
			Else
				' data.xml doesn't exist, in Default but we do have the directory, so re-create file
				FSXE_FullSetXml.CreateFullSet("Default", False)
			End If
		Else
			FSXE_FullSetXml.CreateFullSet("Default", True)
		End If

	End Sub

	''' <summary>
	''' The folder is created first because backup.xml lives inside FSXEAppData.
	''' </summary>
	Public Shared Sub CheckBackupXml()
		If Directory.Exists(FSXEAppData) = False Then
			Directory.CreateDirectory(FSXEAppData)
		End If

		If File.Exists(FSXEAppData & "\backup.xml") = False Then
			FSXE_Backup.CreateXML()
		End If
	End Sub

	Private Shared Sub CheckInitialBackup()
		' The initial backup lives under FSXEBackupAppData, not FSXEAppData, and is made only
		' while its folder is absent, so it happens once.
		If Directory.Exists(FSXEBackupAppData & "\backups\initial_backup") = False Then
			FSXE_Backup.createBackup(True)
		End If
	End Sub

	Public Shared Sub PopAppSettings()
		Dim xmlDoc As XmlDocument
		Dim sQueryStr As String
		Dim sSubKeyName, sKeySimPathInUse, sOutput As String
		Dim SubKey As RegistryKey

		xmlDoc = New XmlDocument
		' With no resolver, loading config.xml does not fetch any external DTD or entity.
		xmlDoc.XmlResolver = Nothing
		xmlDoc.Load(FSXEAppData & "\config.xml")

		Dim xmlNode As XmlNode

		LogMessage("Populating FSX Launch After Theme Install Value", "Graphics_Log.txt")
		sQueryStr = "LaunchFSXAfterThemeInstall"
		' For the key "LaunchFSXAfterThemeInstall" this selects
		' /configuration/appSettings/add[@key="LaunchFSXAfterThemeInstall"] and reads its value
		' attribute, and every setting below follows the same pattern.
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			bLaunchFSXAfterThemeInstall = CBool(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			bLaunchFSXAfterThemeInstall = False
		End If

		LogMessage("Populating Water Waves Output Value", "Graphics_Log.txt")
		sQueryStr = "WavesOutput"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			wavesOutput = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			wavesOutput = 0
		End If

		LogMessage("Populating Runway Output Value", "Graphics_Log.txt")
		sQueryStr = "RunwayOutput"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			runwayOutput = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			runwayOutput = 0
		End If

		LogMessage("Populating Cloud Output Value", "Graphics_Log.txt")
		sQueryStr = "CloudOutput"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			cloudOutput = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			' Unlike the other output settings, an absent CloudOutput defaults to 1 rather than 0.
			cloudOutput = 1
		End If

		LogMessage("Populating 3D Cloud Size Value", "Graphics_Log.txt")
		sQueryStr = "CloudSize"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			cloudSize = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			' Each size setting defaults to 1024 when its key is absent, and CInt throws on a
			' non-numeric value.
			cloudSize = 1024
		End If

		LogMessage("Populating Cirrus Size Value", "Graphics_Log.txt")
		sQueryStr = "CirrusSize"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			cirrusSize = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			cirrusSize = 1024
		End If

		LogMessage("Populating Water Waves Size Value", "Graphics_Log.txt")
		sQueryStr = "WavesSize"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			wavesSize = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			wavesSize = 1024
		End If

		LogMessage("Populating Water Color Size Value", "Graphics_Log.txt")
		sQueryStr = "WaterSize"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			watercolorSize = CInt(xmlNode.Attributes.GetNamedItem("value").Value)
		Else
			watercolorSize = 1024
		End If

		LogMessage("Populating FSX/P3D Path Value", "Graphics_Log.txt")
		sQueryStr = "FSXPath"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			FSXPath = xmlNode.Attributes.GetNamedItem("value").Value
		End If

		' Set the registry lookup value to look for
		sSubKeyName = Nothing
		sKeySimPathInUse = Nothing
		sSubKeyName = "Software\DraroFen\AS2012"
		sKeySimPathInUse = "SimPathInUse"

		SubKey = Registry.CurrentUser.OpenSubKey(sSubKeyName)
		sOutput = SubKey.GetValue(sKeySimPathInUse)
		SubKey.Close()
		If sOutput IsNot Nothing Then
			' The registry value wins over config.xml, and a trailing backslash is added, so
			' "D:\Sim" becomes "D:\Sim\".
			If sOutput.EndsWith("\") = False Then sOutput = sOutput + "\"
			FSXPath = sOutput
		End If

		LogMessage("Populating FSX/P3D Application Data Path Value", "Graphics_Log.txt")
		sQueryStr = "FSXAppData"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		If xmlNode IsNot Nothing Then
			FSXAppData = xmlNode.Attributes.GetNamedItem("value").Value
		Else
			' The default is the roaming AppData folder plus "\Microsoft\FSX\", which already ends
			' in a backslash.
			FSXAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Microsoft\FSX\"      ' Windows Vista/7 variant. 
		End If

		' Set the registry lookup value to look for
		Dim sSubKeyName2 As String = Nothing
		Dim sKeySimPathInUse2 As String = Nothing

		sSubKeyName2 = "Software\DraroFen\AS2012"
		sKeySimPathInUse2 = "SimAppDataPathInUse"

		Dim SubKey2 As RegistryKey
		SubKey2 = Registry.CurrentUser.OpenSubKey(sSubKeyName2)
		Dim sOutput2 As String = SubKey2.GetValue(sKeySimPathInUse2)
		SubKey2.Close()
		If sOutput2 IsNot Nothing Then
			' SimAppDataPathInUse overrides the config or default value in the same way as the sim
			' path.
			If sOutput2.EndsWith("\") = False Then sOutput2 = sOutput2 + "\"
			FSXAppData = sOutput2
		End If

		LogMessage("Populating Current Installed Theme Value", "Graphics_Log.txt")
		sQueryStr = "CurrInstalledSet"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		' CurrInstalledSet and IgnoreSave have no fallback, so config.xml must contain both keys
		' for this method to finish.
		CurrName = xmlNode.Attributes.GetNamedItem("value").Value

		LogMessage("Populating Ignore Save Prompt Value", "Graphics_Log.txt")
		sQueryStr = "IgnoreSave"
		xmlNode = xmlDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & sQueryStr & """]")
		' CBool accepts "True" or "False" in any letter case here, and any other text throws.
		ignoreSave = CBool(xmlNode.Attributes.GetNamedItem("value").Value)

		xmlDoc = Nothing
	End Sub

	''' <summary>
	''' Only delegates to FSXE_Install_Config.ReadInstallConfig, the same call StartupChecks makes
	''' directly.
	''' </summary>
	Private Shared Sub PopInstallProps()
		FSXE_Install_Config.ReadInstallConfig()
	End Sub

End Class
