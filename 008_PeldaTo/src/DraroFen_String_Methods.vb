Imports System
Imports System.Globalization
Imports System.Text.RegularExpressions

#Region "String Methods"
''' <summary>
''' Stateless string helpers. Unless noted, a Nothing argument throws.
''' </summary>
Public Class DraroFen_String_Methods

    ''' <summary>
    ''' Determine if the charcters are numeric only
    ''' </summary>
    ''' <param name="value">string to test</param>
    ''' <returns>True= String contains only numeric values
    '''          False=There are non-numeric characters in the string</returns>
    ''' <remarks></remarks>
    Public Shared Function IsAlphaNumeric(ByVal value As String) As Boolean

        ' True only when every character is 0 to 9. An empty string also gives True because
        ' nothing matches.
        Dim regexAlpha As New Regex("[^0-9]")

        IsAlphaNumeric = Not (regexAlpha.IsMatch(value))

        regexAlpha = Nothing
    End Function

    ''' <summary>
    ''' Takes the decimal seperator of the current regional
    ''' setting which is passed by the user and replaces the 
    ''' defined decimal characters.
    ''' </summary>
    ''' <param name="value">Value to run conversion on</param>
    ''' <returns> New value string</returns>
    ''' <remarks></remarks>
    Public Shared Function FixRegionalDecimal(ByVal value As String) As String
        Dim myNFI As System.Globalization.NumberFormatInfo
        ' The second argument applies the user's regional overrides, so the separator follows the
        ' machine's settings, not only the culture default.
        myNFI = New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name, True).NumberFormat
        Dim fixedValue As String
        Dim pos As Integer
        Dim sep As String = myNFI.NumberDecimalSeparator

        ' Look to see if the string contains a decimal marker
        pos = InStr(1, value, "`", CompareMethod.Text)

        ' A backtick marks the decimal point, so "1`5" becomes "1,5" where the separator is a
        ' comma and "1.5" where it is a point.
        If pos > 0 Then

            'If found, Replace the decimal place
            fixedValue = Replace(value, "`", myNFI.NumberDecimalSeparator)
        Else
            'If not found, return the same string
            fixedValue = value
        End If

        Return fixedValue


    End Function

    ''' <summary>
    ''' Removes all avaialbe charactors in a string that the user
    ''' passes
    ''' </summary>
    ''' <param name="value">string to remove</param>
    ''' <param name="charToRemove">The char to remove</param>
    ''' <returns>String without user specified char</returns>
    ''' <remarks></remarks>
    Public Shared Function removeCharactor(ByVal value As String, ByVal charToRemove As String) As String

        ' charToRemove may be any substring, and an empty one makes String.Replace throw.
        Return value.Replace(charToRemove, String.Empty)

    End Function

    ''' <summary>
    ''' remove all forward slashes in string
    ''' </summary>
    ''' <param name="value">string to remove</param>
    ''' <returns>string without slash</returns>
    ''' <remarks></remarks>
    Public Shared Function removeForwardslashes(ByVal value As String) As String

        Return value.Replace( _
        "/", _
        String.Empty)

    End Function

    ''' <summary>
    ''' Removes the backslashes
    ''' </summary>
    ''' <param name="value">string value with \</param>
    ''' <returns>string without \</returns>
    ''' <remarks></remarks>
    Public Shared Function removeBackslashes(ByVal value As String) As String

        Return value.Replace( _
        "\", _
        String.Empty)

    End Function


    ''' <summary>
    ''' removes key=""Data"" quotes from value pair 
    ''' This is mostly used with the INI file reading
    ''' functions
    ''' </summary>
    ''' <param name="value">key value pair to remove quotes from</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function RemoveKeyValueQuotes(ByVal value As String) As String
        Dim newStr As String
        ' Removes every double quote, not only those around the value, so a"b"c gives abc.
        newStr = Replace(value, """", String.Empty)
        Return newStr

    End Function

    ''' <summary>
    ''' Removes all special characters in a string such as "@#$%!
    ''' </summary>
    ''' <param name="value">string value with special chars</param>
    ''' <returns>string without special chars or null if fail</returns>
    ''' <remarks></remarks>
    Public Shared Function RemoveSpecialChars(ByVal value As String) As String
        Dim allChars As Char()
        Dim count As Integer
        ' Starts as Nothing, so an empty input or any error returns Nothing rather than an empty
        ' string.
        Dim newString As String = Nothing

        Try

            allChars = value.ToCharArray
            For count = 0 To allChars.Length - 1

                ' Char.IsSymbol is true for math, currency and modifier signs such as $, +, =, ^
                ' and |. It is false for punctuation such as @, #, %, ! and quotes, which stay.
                If Char.IsSymbol(allChars(count)) = False Then
                    newString = newString + (allChars(count).ToString)
                End If

            Next

        Catch ex As Exception

            newString = Nothing
        End Try

        Return newString
    End Function

    ''' <summary>
    ''' removes all whoitespace characters. such as "\r \n etc"
    ''' </summary>
    ''' <param name="value">string to evaluate</param>
    ''' <returns>string with all whitespace characters removed. null if exception</returns>
    ''' <remarks></remarks>
    Public Shared Function RemoveWhitespace(ByVal value As String) As String
        Dim allChars As Char()
        Dim count As Integer
        ' Starts as Nothing, so an empty input, an all-whitespace input or any error returns
        ' Nothing rather than an empty string.
        Dim newString As String = Nothing

        Try
            allChars = value.ToCharArray
            For count = 0 To allChars.Length - 1

                If Char.IsWhiteSpace(allChars(count)) = False Then
                    newString = newString + (allChars(count).ToString)
                End If

            Next

        Catch ex As Exception
            newString = Nothing
        End Try


        Return newString

    End Function

    ''' <summary>
    ''' Joins the words of a string; each run of blank
    ''' entries between the words becomes a single tab
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function removeQuotes(ByVal value As String) As String
        Dim n As Integer
        Dim NonSpaceFound As Boolean = False
        Dim tempString As String = Nothing
        Dim words() As String = Nothing

        ' Leave the string as it is if it already holds a tab


        If (InStr(value, ControlChars.Tab, CompareMethod.Binary) > 0) Then
            ' A string that already holds a tab is returned unchanged.
            tempString = value
        Else

            ' Split the string at its whitespace
            words = value.Split()
            If words IsNot Nothing Then
                For n = 0 To words.Length - 1

                    If words(n) <> String.Empty Then
                        tempString = tempString & words(n)
                        NonSpaceFound = False
                    Else
                        If Not NonSpaceFound Then
                            tempString = tempString & ControlChars.Tab
                            NonSpaceFound = True
                        End If
                    End If
                Next
            End If

        End If

        Return tempString

    End Function

    ''' <summary>
    ''' inserts linefeed feed char
    ''' </summary>
    ''' <param name="perfdata"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function insertLineFeedChar(ByVal perfdata As String) As String
        Dim replaceStr As String
        ' Every backslash becomes a line feed, so insertTabChar must run first when both are used,
        ' or "\\" turns into two line feeds.
        replaceStr = Replace(perfdata, "\", ControlChars.Lf)
        Return replaceStr

    End Function

    ''' <summary>
    ''' inserts tab character.. user must pass two backslashes
    ''' </summary>
    ''' <param name="perfdata"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function insertTabChar(ByVal perfdata As String) As String
        Dim replaceStr As String
        ' Only the two-character pair "\\" becomes a tab, and a lone backslash is left as is.
        replaceStr = Replace(perfdata, "\\", ControlChars.Tab)
        Return replaceStr

    End Function

    ''' <summary>
    ''' Inserts a colon at the replacement string
    ''' </summary>
    ''' <param name="value">string to insert colon</param>
    ''' <param name="replaceVal">new replacement value</param>
    ''' <returns>new string or null if fail</returns>
    ''' <remarks></remarks>
    Public Shared Function InsertColonDelim(ByVal value As String, ByVal replaceVal As String) As String
        ' Every occurrence of replaceVal, not just the first, becomes a colon.
        Dim newVal As String
        'find replaceVal, replace with colon
        newVal = Replace(value, replaceVal, ":")

        Return newVal

    End Function

    ''' <summary>
    ''' Replaces the old charcotr with the new charactor 
    ''' of a string
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="oldChar"></param>
    ''' <param name="newChar"></param>
    ''' <returns>string with new char</returns>
    ''' <remarks></remarks>
    Public Shared Function ChangeChar(ByVal value As String, ByVal oldChar As String, ByVal newChar As String) As String
        ' oldChar and newChar may be whole substrings. Every occurrence is replaced, and an empty
        ' oldChar throws.
        Return value.Replace(oldChar, newChar)
    End Function

End Class
#End Region
