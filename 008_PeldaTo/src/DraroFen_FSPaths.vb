Imports Microsoft.Win32
Imports PeldaTo.DraroFen_Logging
Imports PeldaTo.DraroFen_INIFile

Public Class DraroFen_FSPaths

#Region "Configuration File Procedures"

    Public Shared Function getChooseFSVersionOption(ByVal configpath As String, ByVal section As String, ByVal key As String) As Boolean
        Dim vers As String
        vers = ReadIni(configpath, section, key, False, Nothing, Nothing)
        If Not (vers Is Nothing) Then
            ' UCase makes the match case-insensitive; any other value, or a missing key, gives
            ' False.
            If (UCase(vers) = "YES") Then
                getChooseFSVersionOption = True
            Else
                getChooseFSVersionOption = False
            End If
        Else
            getChooseFSVersionOption = False
        End If

    End Function

#End Region

#Region "Set Language File Selection Criteria"

    ''' <summary>
    ''' The arguments are not read; this always returns "9".
    ''' </summary>
    Public Shared Function getFSVersion(ByVal configPath As String, ByVal section As String, ByVal key As String, ByVal autoScaleSize As Single, Optional ByVal ManualSelect As Boolean = False) As String

        Return "9"

    End Function

#End Region

#Region "Set Path Variables"

    Public Shared Function GetFSXPathFromRegistry(ByVal configPath As String, ByVal logFileName As String) As String
        ' This function will return the path to the FSX Installation Directory
        Dim fsPath As String
        fsPath = GetRegKeyValue(configPath, "SetPath", "SetFSPath", Registry.CurrentUser)

        If fsPath Is Nothing Then
            ' If no value is returned, then it was not a user installed registry 
            ' entry, check for SP1 Install

            fsPath = GetRegKeyValue(configPath, "SetPath", "SetFSPath", Registry.CurrentUser)

        End If
        ' The trailing backslash lets callers append file names directly; Nothing passes through
        ' unchanged.
        If Not fsPath Is Nothing Then
            If fsPath.EndsWith("\") = False Then
                fsPath = fsPath & "\"
            End If

        End If
        Return fsPath
    End Function

    Public Shared Function LoadFSXPathInfo(ByVal configPath As String, ByVal logFileName As String) As String
        ' Read the install path from the local machine registry
        Dim reg9val As String
        ' First addition 03/17/2010
        reg9val = GetRegKeyValue(configPath, "Location", "SetPath", Registry.LocalMachine)

        If reg9val Is Nothing Then
            ' if key path is not found
            ' then try second possible path
            reg9val = GetRegKeyValue(configPath, "Location", "SetPath", Registry.LocalMachine)

            ' change applied to get fsx path -- equal retrieved value, then see if it has a backslash at
            ' end, if not, then add the back slash.

        End If
        If Not reg9val Is Nothing Then
            If reg9val.EndsWith("\") = False Then
                reg9val = reg9val & "\"
            End If

        End If
        ' The trailing backslash added above keeps the file name from being joined onto the folder
        ' name. The check is only logged; the path is returned whether or not the executable
        ' exists.
        If System.IO.File.Exists(reg9val & "FSX.EXE") Then
            LogMessage(configPath, "Valid Path for Selected Version", logFileName, False, True)
        Else
            LogMessage(configPath, "Valid FSX EXE not found", logFileName, False, True)
        End If
        Return reg9val

    End Function

    Public Shared Function GetFS9PathFromRegistry(ByVal configPath As String, ByVal logFileName As String) As String
        ' This function will return the path to the FS9 Installation Directory
        Dim fsPath As String
        fsPath = GetRegKeyValue(configPath, "SetPath", "SetFSPath", Registry.CurrentUser)

        If fsPath Is Nothing Then
            ' If no value is returned, then it was not a user installed registry 
            ' entry, check for SP1 Install

            fsPath = GetRegKeyValue(configPath, "SetPath", "SetFSPath", Registry.CurrentUser)

        End If
        If Not fsPath Is Nothing Then
            If fsPath.EndsWith("\") = False Then
                fsPath = fsPath & "\"
            End If

        End If
        Return fsPath
    End Function

    Public Shared Function LoadFS9PathInfo(ByVal configPath As String, ByVal logFileName As String) As String
        ' Read the install path from the local machine registry
        Dim reg9val As String
        ' First addition 03/17/2010
        reg9val = GetRegKeyValue(configPath, "Location", "SetPath", Registry.LocalMachine)

        If reg9val Is Nothing Then
            ' if key path is not found
            ' then try second possible path
            reg9val = GetRegKeyValue(configPath, "Location", "SetPath", Registry.LocalMachine)

            ' change applied to get fs9 path -- equal retrieved value, then see if it has a backslash at
            ' end, if not, then add the back slash.

        End If
        If Not reg9val Is Nothing Then
            If reg9val.EndsWith("\") = False Then
                reg9val = reg9val & "\"
            End If

        End If
        ' This is the same check for fs9.exe, so callers must verify the returned path themselves.
        If System.IO.File.Exists(reg9val & "fs9.exe") Then
            LogMessage(configPath, "Valid Path for Selected Version", logFileName, False, True)
        Else
            LogMessage(configPath, "Valid FS9 EXE not found", logFileName, False, True)
        End If
        Return reg9val

    End Function

#End Region

#Region "General Utility Paths Functions"

    ''' <summary>
    ''' Note the argument order: the value name comes before the subkey path. The subkey is opened
    ''' read-only. A missing subkey or value returns Nothing. Any exception, such as denied access,
    ''' is logged to UtilErrors.txt in logPath and also returns Nothing.
    ''' </summary>
    Private Shared Function GetRegKeyValue(ByVal logPath As String, ByVal valueName As String, ByVal subKeyPath As String, ByVal rootKey As RegistryKey) As String
        Dim ret As String
        Try
            Using subKey As RegistryKey = rootKey.OpenSubKey(subKeyPath, False)
                If Not subKey Is Nothing Then
                    ret = CStr(subKey.GetValue(valueName))
                Else
                    ret = Nothing
                End If
            End Using

        Catch exc As Exception
            LogMessage(logPath, exc.Message, "UtilErrors.txt", False, True)
            ret = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Returns Nothing for Nothing, empty or one-character input. Otherwise a trailing backslash is
    ''' added first, and then every "/" becomes "\". For example, "C:/FS9" gives "C:\FS9\".
    ''' </summary>
    Public Shared Function FormatPath(ByVal inpath As String) As String
        ' Check that path ends with "\", if not then add it
        ' this method covers the change in 2.0.3565.6939 where a path is acceptable and entered in the config file
        ' with "/" instead of "\".  Change in code will correct those items.
        If inpath Is Nothing = False AndAlso inpath.Length > 1 Then
            If inpath.EndsWith("\") = False Then
                inpath = inpath & "\"
            End If

            ' Check for "/" in the path and replace with "\"

            If InStr(inpath, "/") > 0 Then
                inpath = Replace(inpath, "/", "\")

            End If

            Return inpath
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function Verify_Assembly_Exists(ByVal assemblyname As String, ByVal assemblyversion As String, ByVal logPath As String, ByVal logname As String) As Boolean
        ' The purpose of this function is to check whether the required assembly
        ' exists in the GAC folder and if the correct version exists
        Dim assemblypath As String
        Try
            assemblypath = Get_GAC32_Path(logPath, logname)
            assemblypath = assemblypath & assemblyname
            ' Dir with FileAttribute.Directory returns an empty string when no matching folder
            ' exists. The result is True only when both the assembly folder and its version folder
            ' are found. Any exception is logged and gives False.
            If Dir(assemblypath, FileAttribute.Directory) <> String.Empty Then
                ' Version folders under an assembly folder are named with the version followed by
                ' "__".
                assemblypath = assemblypath & "\" & assemblyversion & "__*"
                If Dir(assemblypath, FileAttribute.Directory) <> String.Empty Then
                    Return True

                End If
            End If


        Catch ex As Exception
            LogMessage(logPath, "Attempt to access Assembly: " & assemblyname & " Failed ---- " & ex.Message, logname, False, True)

        End Try

        Return False

    End Function


    ''' <summary>
    ''' Returns the folder with a trailing backslash, or Nothing after logging if any step throws.
    ''' </summary>
    Public Shared Function Get_GAC32_Path(ByVal logPath As String, ByVal logname As String) As String
        ' This function will return the GAC Path for the current machine
        ' this will be use to find the GAC files (dll's)

        '--------------------------------------------------------------------------------
        ' The following code is used to determine the appropriate path for storing or reading files

        Dim filePath As String
        Dim tempPath As String


        Try

            ' InStr is 1-based, so using it as a Substring length keeps the backslash. For
            ' example, "C:\Windows\system32" gives "C:\" and then "Windows\", which produces
            ' "C:\Windows\assembly\GAC_MSIL\". Only the drive and the first folder are kept.
            tempPath = Environment.GetFolderPath(Environment.SpecialFolder.System)
            filePath = Nothing
            ' Extract the drive from the system returned path
            filePath = tempPath.Substring(0, InStr(tempPath, "\"))
            ' Extract the rest of the path minus the drive
            tempPath = tempPath.Substring(InStr(tempPath, "\"))
            ' Extract the windows folder from the remaining path
            filePath = filePath & tempPath.Substring(0, InStr(tempPath, "\"))
            filePath = filePath & "assembly\GAC_MSIL\"

            Return filePath

        Catch ex As Exception
            LogMessage(logPath, "Error - Could not determine GAC Path for Assembly file: " & ex.Message, logname, False, True)

        End Try

        Return Nothing

    End Function


#End Region

End Class
