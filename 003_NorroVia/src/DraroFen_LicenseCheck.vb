#Region "Imports"
Imports System.IO
Imports System.Management
Imports PeldaTo
#End Region

''' <summary>
''' Validates 27-character license keys made of four dash-separated six-character groups, and builds
''' a 16-character machine code from hardware data read through WMI. Generate_MachineCode always
''' enters at R2, which falls back to R3, which falls back to Generate_Machinecode_OLD. The marker
''' files NorroVia_R2_Unknown.txt and NorroVia_R2_Failed.txt in the ASAAppData folder let later
''' calls skip a stage that has already failed once.
''' </summary>
Public Class DraroFen_LicenseCheck

    ''' <summary>
    ''' In Verify_License, the product decides which CheckElement rule each of the four key groups
    ''' must meet, so one key is normally valid for only some products.
    ''' </summary>
    Public Enum Product_Name
        ASX
        FSXE
        ASXFSXEBundle
        XHangar
        XPax
        ASE
        AS2012
        ' The names Verify gives this build's product: they take the AS2012 key check.
        ASA = AS2012
        ASO = AS2012
        AST = AS2012
        ASTD = AS2012
    End Enum

    Public Shared compcheck As Boolean = False

    ''' <summary>
    ''' Letters accepted in every position of a rule-2 group and in the last position of a rule-3
    ''' group. The match is case-sensitive, so lowercase letters are rejected.
    ''' </summary>
    Private ReadOnly c1 As Char() = {"A"c, "B", "C", "F", "J", "K", "N", "R", "Q", "Z"}
    ''' <summary>
    ''' The only digits a rule-1 group may contain. Its one or two non-digit characters are not
    ''' limited to any set.
    ''' </summary>
    Private ReadOnly ch As Char() = {"1"c, "3", "5", "7"}
    ''' <summary>
    ''' Digits accepted in the first five positions of a rule-3 group.
    ''' </summary>
    Private ReadOnly c4 As Char() = {"2"c, "3", "4", "6", "7", "8"}

#Region "Verify_License"


    ''' <summary>
    ''' Checks the structure first and then runs the four CheckElement rules on the groups in the
    ''' order the product requires, stopping at the first failure. Example for ASX:
    ''' "A13577-ABCFJK-23467A-23C445" passes, because groups 0 to 3 meet rules 1 to 4. For FSXE the
    ''' same key fails at once, because group 0 "A13577" must then meet rule 4 and starts with a
    ''' letter.
    ''' </summary>
    Public Function Verify_License(ByVal inkey As String, ByVal prod As Product_Name) As Boolean
        Dim key0 As String()
        ' Tested before Length is read, because reading Length on Nothing would throw.
        If inkey Is Nothing Then
            Return False
        End If
        ' 27 is four six-character groups plus three dashes.
        If inkey.Length <> 27 Then
            Return False
        End If
        ' InStr is 1-based and returns 0 when no dash is found.
        If InStr(inkey, "-") <= 0 Then
            Return False
        End If
        key0 = Split(inkey, "-")
        If key0 Is Nothing Then
            Return False
        End If
        ' UBound 3 means exactly four parts. Length 27 with three dashes still allows uneven
        ' groups such as 5 and 7 characters, and BasicValidity inside each CheckElement rejects
        ' those.
        If UBound(key0) <> 3 Then
            Return False
        End If
        Select Case prod
            ' ASX applies rules 1, 2, 3 and 4 to groups 0, 1, 2 and 3 in that order.
            Case Product_Name.ASX
                If (Not CheckElement1(key0(0))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(1))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(3))) Then
                    Return False
                End If
            ' FSXE moves the rule-4 group to the front of the key.
            Case Product_Name.FSXE
                If (Not CheckElement1(key0(1))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(3))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(0))) Then
                    Return False
                End If
            Case Product_Name.ASXFSXEBundle
                If (Not CheckElement1(key0(3))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(0))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(1))) Then
                    Return False
                End If
            ' XPax and XHangar use the same group mapping, so a key valid for one passes for the
            ' other.
            Case Product_Name.XPax
                If (Not CheckElement1(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(3))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(1))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(0))) Then
                    Return False
                End If
            Case Product_Name.XHangar
                If (Not CheckElement1(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(3))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(1))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(0))) Then
                    Return False
                End If
            Case Product_Name.ASE
                If (Not CheckElement1(key0(3))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(1))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(0))) Then
                    Return False
                End If
            ' Also reached for ASA, ASO, AST and ASTD, since those enum members share the AS2012
            ' value.
            Case Product_Name.AS2012
                If (Not CheckElement1(key0(3))) Then
                    Return False
                End If
                If (Not CheckElement2(key0(1))) Then
                    Return False
                End If
                If (Not CheckElement3(key0(2))) Then
                    Return False
                End If
                If (Not CheckElement4(key0(0))) Then
                    Return False
                End If
        End Select
        ' Reached only when no check above returned False.
        Return True
    End Function


    ''' <summary>
    ''' The shared precondition for every CheckElement: the group must be non-null and exactly six
    ''' characters long, which also makes the fixed Substring calls in those methods safe.
    ''' </summary>
    Public Function BasicValidity(ByVal inelement As String) As Boolean
        Dim isvalid As Boolean = False

        'Basic validity
        'inelement must be six characters and must not be nothing
        If Not inelement Is Nothing Then
            If inelement.Length = 6 Then
                isvalid = True
            End If
        End If

        If isvalid Then
            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Linear search that returns True on the first equal element. An empty array gives UBound -1,
    ''' so the loop never runs and the result is False.
    ''' </summary>
    Public Function CharValidity(ByVal inchar As Char, ByVal validchars As System.Array) As Boolean
        Dim validchar As Integer = 0
        For i As Integer = validchar To UBound(validchars)
            If inchar = validchars(i) Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Rule 1: one or two characters must be non-numeric, and every digit must be 1, 3, 5 or 7. For
    ''' example, "AB1357" passes, "A12357" fails on the 2, and "135713" fails because it has no
    ''' letter.
    ''' </summary>
    Public Function CheckElement1(ByVal inelement As String) As Boolean
        Dim isvalid As Boolean = BasicValidity(inelement)
        Dim e1c1 As Char
        Dim e1c2 As Char
        Dim e1c3 As Char
        Dim e1c4 As Char
        Dim e1c5 As Char
        Dim e1c6 As Char
        Dim numberanz As Integer = 0

        'CHECKS FOR 1. ELEMENT
        'is basis validity check successfull ?
        If isvalid = False Then
            Return False
        End If

        'extract all 6 characters
        e1c1 = inelement.Substring(0, 1)
        e1c2 = inelement.Substring(1, 1)
        e1c3 = inelement.Substring(2, 1)
        e1c4 = inelement.Substring(3, 1)
        e1c5 = inelement.Substring(4, 1)
        e1c6 = inelement.Substring(5)

        'there must be at least 1 and maximal 2 characters which must be letters
        'if no letter then the element is invalid
        If Not (IsNumeric(e1c1)) Then
            numberanz += 1
        End If
        If Not (IsNumeric(e1c2)) Then
            numberanz += 1
        End If
        If Not (IsNumeric(e1c3)) Then
            numberanz += 1
        End If
        If Not (IsNumeric(e1c4)) Then
            numberanz += 1
        End If
        If Not (IsNumeric(e1c5)) Then
            numberanz += 1
        End If
        If Not (IsNumeric(e1c6)) Then
            numberanz += 1
        End If
        ' A count of 0 means all six are digits, and more than 2 means too many letters. Both
        ' cases reject the group.
        If numberanz < 1 Or numberanz > 2 Then
            Return False
        End If

        'if characters are numbers then the allowed numbers are 1,3,5,7
        If IsNumeric(e1c1) = True And CharValidity(e1c1, ch) = False Then
            Return False
        End If
        If IsNumeric(e1c2) = True And CharValidity(e1c2, ch) = False Then
            Return False
        End If
        If IsNumeric(e1c3) = True And CharValidity(e1c3, ch) = False Then
            Return False
        End If
        If IsNumeric(e1c4) = True And CharValidity(e1c4, ch) = False Then
            Return False
        End If
        If IsNumeric(e1c5) = True And CharValidity(e1c5, ch) = False Then
            Return False
        End If
        If IsNumeric(e1c6) = True And CharValidity(e1c6, ch) = False Then
            Return False
        End If

        'no more checks for 1. element
        Return True
    End Function


    ''' <summary>
    ''' Rule 2: all six characters must come from c1. For example, "ABCFJK" passes and "ABCDEF"
    ''' fails at D.
    ''' </summary>
    Public Function CheckElement2(ByVal inelement As String) As Boolean

        Dim isvalid As Boolean = BasicValidity(inelement)
        Dim e2c1 As Char
        Dim e2c2 As Char
        Dim e2c3 As Char
        Dim e2c4 As Char
        Dim e2c5 As Char
        Dim e2c6 As Char

        'CHECKS FOR 2. ELEMENT
        'is basic validity check successfull ?
        If isvalid = False Then
            Return False
        End If

        'extract all 6 characters
        e2c1 = inelement.Substring(0, 1)
        e2c2 = inelement.Substring(1, 1)
        e2c3 = inelement.Substring(2, 1)
        e2c4 = inelement.Substring(3, 1)
        e2c5 = inelement.Substring(4, 1)
        e2c6 = inelement.Substring(5)

        'all 6 characters must be letters
        'if valid letters are A,B,C,F,J,K,N,R,Q,Z
        If CharValidity(e2c1, c1) = False Then
            Return False
        End If
        If CharValidity(e2c2, c1) = False Then
            Return False
        End If
        If CharValidity(e2c3, c1) = False Then
            Return False
        End If
        If CharValidity(e2c4, c1) = False Then
            Return False
        End If
        If CharValidity(e2c5, c1) = False Then
            Return False
        End If
        If CharValidity(e2c6, c1) = False Then
            Return False
        End If

        'no more checks for 2. element
        Return True
    End Function


    ''' <summary>
    ''' Rule 3: five digits from c4 followed by one letter from c1. For example, "23467A" passes and
    ''' "23457A" fails on the 5.
    ''' </summary>
    Public Function CheckElement3(ByVal inelement As String) As Boolean
        Dim isvalid As Boolean = BasicValidity(inelement)
        Dim e3c1 As Char
        Dim e3c2 As Char
        Dim e3c3 As Char
        Dim e3c4 As Char
        Dim e3c5 As Char
        Dim e3c6 As Char

        'CHECKS FOR 3. ELEMENT
        'is basic validity check successfull?
        If isvalid = False Then
            Return False
        End If

        'extract all 6 characters
        e3c1 = inelement.Substring(0, 1)
        e3c2 = inelement.Substring(1, 1)
        e3c3 = inelement.Substring(2, 1)
        e3c4 = inelement.Substring(3, 1)
        e3c5 = inelement.Substring(4, 1)
        e3c6 = inelement.Substring(5)

        'first five characters must be numbers, sixth must be letter
        'numbers are 2,3,4,6,7,8, letter defined the same as element 2
        If IsNumeric(e3c6) = True Then
            Return False
        End If
        If CharValidity(e3c1, c4) = False Then
            Return False
        End If
        If CharValidity(e3c2, c4) = False Then
            Return False
        End If
        If CharValidity(e3c3, c4) = False Then
            Return False
        End If
        If CharValidity(e3c4, c4) = False Then
            Return False
        End If
        If CharValidity(e3c5, c4) = False Then
            Return False
        End If
        If CharValidity(e3c6, c1) = False Then
            Return False
        End If

        'no more checks for 3. element
        Return True
    End Function

    ''' <summary>
    ''' Rule 4: six digits, except that the third may be an uppercase C or I, and the sixth digit
    ''' must equal the sum of the first two. For example, "23C445" passes because 2+3=5, while
    ''' "23C446" fails.
    ''' </summary>
    Public Function CheckElement4(ByVal inelement As String) As Boolean

        Dim isvalid As Boolean = BasicValidity(inelement)
        Dim e4c1 As Char
        Dim e4c2 As Char
        Dim e4c3 As Char
        Dim e4c4 As Char
        Dim e4c5 As Char
        Dim e4c6 As Char

        'CHECKS FOR 4. ELEMENT
        'is basic validity check successfull?
        If isvalid = False Then
            Return False
        End If

        'extract all 6 characters
        e4c1 = inelement.Substring(0, 1)
        e4c2 = inelement.Substring(1, 1)
        e4c3 = inelement.Substring(2, 1)
        e4c4 = inelement.Substring(3, 1)
        e4c5 = inelement.Substring(4, 1)
        e4c6 = inelement.Substring(5)

        'all 6 characters must be numbers, the third may also be C or I
        If IsNumeric(e4c1) = False Then
            Return False
        End If
        If IsNumeric(e4c2) = False Then
            Return False
        End If
        ' Only a non-numeric third character reaches the inner test, and only exactly "C" or "I"
        ' survives it.
        If Not IsNumeric(e4c3) Then
            If Not (e4c3 = "C") And Not (e4c3 = "I") Then
                Return False
            End If
        End If
        If IsNumeric(e4c4) = False Then
            Return False
        End If
        If IsNumeric(e4c5) = False Then
            Return False
        End If
        If IsNumeric(e4c6) = False Then
            Return False
        End If

        'it is not allowed that the sum of the first two characters is larger than 9
        'the sixth characters must be the sum of the two first characters
        Dim ival As Integer = Val(e4c1) + Val(e4c2)
        If ival > 9 Then
            Return False
        End If
        If Not (ival = Val(e4c6)) Then
            Return False
        End If

        'no more checks for 4. element
        Return True
    End Function

#End Region

#Region "Generate_MachineCode"

    ''' <summary>
    ''' Writes disk serial numbers, parallel port PNP device IDs and video controller device IDs to
    ''' DraroFen_Diagnostic.txt under ASAAppData. Any exception is logged there and never raised to
    ''' the caller.
    ''' </summary>
    Private Sub Log_Diagnostics(ByVal ASAAppData As String)
        Try
            PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "ENTER log_diagnostics (hardware info)", "DraroFen_Diagnostic.txt", False, True)
            Dim objDeviceInfo As Object
            Dim objbaseinfo As ManagementObject
            Dim str As String = Nothing

            ' '########################
            ' '#Reading Hard Disk info#
            ' '########################

            objDeviceInfo = New ManagementObjectSearcher(
            "SELECT * FROM Win32_DiskDrive")

            For Each objbaseinfo In objDeviceInfo.Get()
                ' A missing property casts to Nothing, so the logged line then holds only its
                ' label.
                str = CType(objbaseinfo("SerialNumber"), String)
                PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "win32_DiskDrive serialnumber:" & str, "DraroFen_Diagnostic.txt", False, True)
            Next objbaseinfo

            ' '#########################
            ' '#Reading Ports     info#
            ' '#########################
            objDeviceInfo = New ManagementObjectSearcher(
            "SELECT * FROM Win32_ParallelPort")

            For Each objbaseinfo In objDeviceInfo.Get()
                str = CType(objbaseinfo("PNPDeviceID"), String)
                PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "win32_parallelport PNPDeviceID:" & str, "DraroFen_Diagnostic.txt", False, True)
            Next objbaseinfo
            ' '#########################
            ' '#Reading Monitor   info#
            ' '#########################
            objDeviceInfo = New ManagementObjectSearcher(
            "SELECT * FROM Win32_VideoController")

            For Each objbaseinfo In objDeviceInfo.Get()
                str = CType(objbaseinfo("DeviceID"), String)
                PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "win32_VideoController DeviceID:" & str, "DraroFen_Diagnostic.txt", False, True)
            Next objbaseinfo
            objDeviceInfo.Dispose()


        Catch ex As Exception
            PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "Error log_diagnostics:" & ex.Message, "DraroFen_Diagnostic.txt", False, True)
        End Try

    End Sub


    ''' <summary>
    ''' Seeds a hash with the first parallel port PNPDeviceID longer than two characters, or with a
    ''' fixed literal when no such port exists. It keeps the last 10 characters of that seed,
    ''' appends the first video controller DeviceID, keeps the last 26 characters, and hashes them
    ''' into 16 hex characters. On any exception it writes the R2 marker file and delegates to R3,
    ''' and the marker makes later calls skip this method entirely.
    ''' </summary>
    Public Function Generate_MachineCode_R2(ByVal ASAAppData As String) As String
        ' Records the last step reached, so the error log can show where an exception happened.
        Dim place As Integer = -10
        Dim GenMachineCode As String
        Dim tsngSerial As String
        Dim tdblvalue As Double
        Dim startvalue As Double
        Dim tstrPasswd As String
        Dim objDeviceInfo As Object
        Dim objbaseinfo As ManagementObject
        Dim str As String
        Dim tsngTemp As Char
        Dim tsngTempval As Double
        Dim tintTemp As Byte
        Dim loopvar As Integer
        Dim tintFile As Integer
        Dim filename As String

        If File.Exists(ASAAppData & "\NorroVia_R2_Unknown.txt") Then
            Return Generate_MachineCode_R3(ASAAppData)
        End If

        Try
            place = -9
            tsngSerial = Nothing
            place = -8
            objDeviceInfo = New ManagementObjectSearcher(
               "SELECT * FROM Win32_ParallelPort")
            place = -7
            For Each objbaseinfo In objDeviceInfo.Get()
                place = -6
                str = CType(objbaseinfo("PNPDeviceID"), String)
                place = -5
                If Not str Is Nothing Then
                    place = -4
                    If (str.Length) > 2 Then
                        place = -3
                        tsngSerial = str
                        place = -2
                        Exit For
                    End If
                End If
                place = -1
            Next objbaseinfo

            place = 0
            ' Still Nothing when no port exists or when no port has a PNPDeviceID longer than two
            ' characters.
            If tsngSerial Is Nothing Then
                tsngSerial = "HDD5HLBB803VK6 "
            End If

            place = 1
            ' For example, a 25-character device ID keeps only its last 10 characters.
            If tsngSerial.Length > 10 Then
                tsngSerial = tsngSerial.Substring(tsngSerial.Length - 10)
            End If

            place = 2
            objDeviceInfo = New ManagementObjectSearcher(
               "SELECT * FROM Win32_VideoController")

            place = 3
            ' Only the first video controller is used, because of the Exit For.
            For Each objbaseinfo In objDeviceInfo.Get()
                place = 4
                tsngSerial = tsngSerial + objbaseinfo("DeviceID")
                place = 5
                Exit For
            Next objbaseinfo

            place = 6
            ' Keeps the last 26 characters, so a long DeviceID can push the port characters out of
            ' the seed.
            If tsngSerial.Length > 26 Then
                tsngSerial = tsngSerial.Substring(tsngSerial.Length - 26)
            End If

            place = 7
            objDeviceInfo.Dispose()


            place = 8
            tdblvalue = 293.54
            startvalue = 12.29
            place = 9
            ' Null and "0" characters are skipped. For each other character, Asc/2 is rounded into
            ' a Byte, and the result is halved again if it is above 100. While startvalue is
            ' positive, tsngTempval reduces to tintTemp squared. Example for a first character
            ' "A": Asc 65 gives 32.5, which rounds to 32. tsngTempval is 32*32=1024, tdblvalue
            ' becomes 293.54+1024*12.29*32=403012.26, and startvalue becomes 32.
            For Each tsngTemp In tsngSerial
                If tsngTemp <> Nothing And tsngTemp <> vbNullChar And tsngTemp <> String.Empty And tsngTemp <> "0" Then
                    tintTemp = Asc(tsngTemp) / 2
                    If tintTemp > 100 Then
                        tintTemp = tintTemp / 2
                    End If
                    tsngTempval = (Math.Abs(tintTemp / startvalue) * startvalue) * tintTemp
                    tdblvalue = tdblvalue + (tsngTempval * startvalue * tintTemp)
                    startvalue = tintTemp
                End If
            Next

            place = 10
            ' Hex rounds the Double to a whole number first. For example, 403012.26 gives "62644".
            tstrPasswd = Hex(tdblvalue)

            place = 11
            GenMachineCode = tstrPasswd

            place = 12
            ' Each Hex call yields at least one character, so 1+15 pieces guarantee at least 16
            ' characters for the Substring below. If no character was hashed, startvalue stays
            ' 12.29.
            For loopvar = 1 To 15
                GenMachineCode = GenMachineCode & Hex(tdblvalue / startvalue * loopvar)
            Next

            place = 13
            GenMachineCode = GenMachineCode.Substring(0, 16)

            Return GenMachineCode


        Catch ex As Exception
            PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "Error generate_machinecode_r2:" & ex.Message & " place:" & place.ToString, "DraroFen_Diagnostic.txt", False, True)
            ' The marker file is created or overwritten with one line. Its existence, not its
            ' text, is what the check at the top of this method looks for.
            filename = ASAAppData & "\NorroVia_R2_Unknown.txt"
            tintFile = FreeFile()
            FileOpen(tintFile, filename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(tintFile, "Unknown source of errors in NorroVia_R2")
            FileClose(tintFile)
            Return Generate_MachineCode_R3(ASAAppData)
        End Try
    End Function

    ''' <summary>
    ''' Feeds the SerialNumber of DriveInfo(0) through the same hash and hex steps as R2. An
    ''' existing NorroVia_R2_Failed.txt sends the call straight to Generate_Machinecode_OLD. Any
    ''' exception creates that file and delegates there as well.
    ''' </summary>
    Public Function Generate_MachineCode_R3(ByVal ASAAppData As String) As String
        Dim GenMachineCode As String
        Dim tstrSerialNumber As String
        Dim tdblvalue As Double
        Dim startvalue As Double
        Dim tstrPasswd As String
        Dim d As DriveInfo
        Dim tsngTemp As Char
        Dim tsngTempval As Double
        Dim tintTemp As Byte
        Dim loopvar As Integer
        Dim tintFile As Integer
        Dim filename As String


        Try
            PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "Enter Generate_MachineCode_R3", "DraroFen_Diagnostic.txt", False, True)


            '***************
            'R3 Generate MAchine COde
            'Test due to Windows7: r3 fails on our system=> get win7 machine. Use code r2 to assign a code variable and file and use the r3 files althouh we have getting the r2 files.
            If File.Exists(ASAAppData & "\NorroVia_R2_Failed.txt") Then
                Return Generate_Machinecode_OLD(ASAAppData)
            End If

            '*****************
            d = New DriveInfo(0)

            'get serialnumber
            tstrSerialNumber = Nothing
            ' Concatenating onto Nothing yields just the serial number string.
            tstrSerialNumber = tstrSerialNumber + d.SerialNumber
            d = Nothing

            'Calculate passwd
            tdblvalue = 293.54
            startvalue = 12.29
            For Each tsngTemp In tstrSerialNumber
                If tsngTemp <> Nothing And tsngTemp <> vbNullChar And tsngTemp <> String.Empty And tsngTemp <> "0" Then
                    tintTemp = Asc(tsngTemp) / 2
                    If tintTemp > 100 Then
                        tintTemp = tintTemp / 2
                    End If
                    tsngTempval = (Math.Abs(tintTemp / startvalue) * startvalue) * tintTemp
                    tdblvalue = tdblvalue + (tsngTempval * startvalue * tintTemp)
                    startvalue = tintTemp
                End If
            Next

            tstrPasswd = Hex(tdblvalue)

            GenMachineCode = tstrPasswd

            For loopvar = 1 To 15
                GenMachineCode = GenMachineCode & Hex(tdblvalue / startvalue * loopvar)
            Next

            GenMachineCode = GenMachineCode.Substring(0, 16)
            Return GenMachineCode
        Catch ex As Exception
            PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "Error Generate_MachineCode_R3:" & ex.Message, "DraroFen_Diagnostic.txt", False, True)
            ' This marker differs from the one R2 writes, so each stage is skipped independently
            ' on later calls.
            filename = ASAAppData & "\NorroVia_R2_Failed.txt"
            tintFile = FreeFile()
            FileOpen(tintFile, filename, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(tintFile, "Unknown source of errors in NorroVia_R2")
            FileClose(tintFile)
            Return Generate_Machinecode_OLD(ASAAppData)
        End Try

    End Function
    ''' <summary>
    ''' The public entry point always starts at R2. The marker files decide whether R3 or
    ''' Generate_Machinecode_OLD actually produce the code.
    ''' </summary>
    Public Function Generate_MachineCode(ByVal ASAAppData As String) As String
        Return Generate_MachineCode_R2(ASAAppData)
    End Function

    ''' <summary>
    ''' Concatenates the serialnumber and SecurityStatus of every Win32_SystemEnclosure, prefixes a
    ''' literal if the result is shorter than 16 characters, and keeps only letters and digits. It
    ''' then forces the length to exactly 16 by dropping or padding characters. Any exception
    ''' returns a fixed fallback string instead.
    ''' </summary>
    Public Function Generate_Machinecode_OLD(ByVal ASAAppData As String) As String
        Dim Machine_Code As String = Nothing
        Try
            PeldaTo.DraroFen_Logging.LogMessage(ASAAppData, "ENTER generate_machinecode_old", "DraroFen_Diagnostic.txt", False, True)
            Dim Search As New ManagementObjectSearcher("SELECT * FROM Win32_SystemEnclosure")
            Dim info As ManagementObject

            For Each info In Search.Get()
                Machine_Code += info("serialnumber")
                Machine_Code += info("SecurityStatus")
            Next

            Search.Dispose()
            ' The prefix is added before the special characters are stripped, so the result can
            ' still end up shorter than 16 and is padded below.
            If Machine_Code.Length < 16 Then Machine_Code = "ASXFSXEDraroFen" & Machine_Code
            Machine_Code = replace_special_characters_or_spaces(Machine_Code)
            Dim xint As Integer = 1
            ' Removes the character at a moving index, and index 0 is never removed. For example,
            ' with 18 characters, original indices 1 and then 3 are dropped: after the first
            ' removal, index 2 holds what was originally index 3.
            While Machine_Code.Length > 16
                Machine_Code = Machine_Code.Substring(0, xint) & Machine_Code.Substring(xint + 1)
                ' Sends the index back to 1 near the end, so Substring(xint + 1) stays within the
                ' shortened string.
                If xint > Machine_Code.Length - 2 Then
                    xint = 1
                Else
                    xint = xint + 1
                End If
            End While

            ' Pads with "X" until the code reaches exactly 16 characters.
            While Machine_Code.Length < 16
                Machine_Code = Machine_Code & "X"
            End While

        Catch ex As Exception
            Machine_Code = "DraroFenASEUnknownMachine"
        End Try
        Return Machine_Code

    End Function
    ''' <summary>
    ''' Keeps only ASCII digits and letters, in their original order. For example, "AB-12 c" becomes
    ''' "AB12c". Empty input skips the loop and returns String.Empty.
    ''' </summary>
    Private Function replace_special_characters_or_spaces(ByVal input_string As String) As String

        Dim lngLen As Long
        Dim lngCounter As Long
        Dim lngOutPos As Long
        Dim strThisChar As String
        Dim strOutString As String
        Dim strTemp1 As String
        Dim Result As String
        Dim intAsc As Integer

        'check input string length
        lngLen = Len(input_string)

        'set output string to same length
        strOutString = Space(lngLen)

        'start with temp set to input string
        strTemp1 = input_string

        'use a second temp variable
        Result = strTemp1

        'set position of first output characters
        lngOutPos = 1

        'read through input string character by character
        For lngCounter = 1 To lngLen

            'get next character
            strThisChar = Mid$(strTemp1, lngCounter, 1)

            'check its ASCII number
            intAsc = Asc(strThisChar)
            ' 48 to 57 are the digits, 65 to 90 the uppercase letters and 97 to 122 the lowercase
            ' letters. Every other code is dropped.
            Select Case intAsc

                'keep letters and numbers, ignore other stuff
                Case 48 To 57, 65 To 90, 97 To 122
                    ' Characters are read from strTemp1, so overwriting the front of Result never
                    ' changes what is read next. lngOutPos never exceeds lngCounter, so the write
                    ' stays inside Result.
                    Mid(Result, lngOutPos, 1) = strThisChar
                    'increment position of output character
                    lngOutPos = lngOutPos + 1

            End Select

        Next lngCounter

        ' lngOutPos - 1 is the number of characters kept, and the rest of Result is stale input
        ' that must be cut off.
        If lngOutPos > 1 Then
            'get rid of any unused trailing characters in the output string
            Result = Left(Result, lngOutPos - 1)
        Else
            Result = String.Empty
        End If

        'return the result
        replace_special_characters_or_spaces = Result


    End Function

#End Region

End Class
