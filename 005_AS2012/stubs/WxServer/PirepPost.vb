' STAND-IN for the PIREP post address (NewPirep.PostPirep), part of the weather-server stand-in (WxServer.vb).
' The program builds the whole post address from hidden strings: g.av(1018897635) & licence key &
' g.av(1018857799) & machine code & g.av(1018897456) & latitude & g.av(1018897425) & longitude &
' g.av(1018897511) & location & g.av(1018897530) & aircraft type & g.av(1018897485) & report, and counts the
' post as confirmed when the reply starts with g.av(1018823603). With the program's stand-in for `g` those
' are the tokens "av<id>"; this route reads the fields between those tokens (on the plain path
' /awas/as2012/pirep/post_pirep.php or wherever the first token appears), keeps the report for getpireps.php
' and answers with the confirmation token. Nothing here decodes a hidden string.
#If WXSERVER Then

    Public Module PirepPost
        Public Const KeyToken As String = "av1018897635"
        Private Const ConfirmToken As String = "av1018823603"
        Private ReadOnly FieldTokens As String() = {KeyToken, "av1018857799", "av1018897456", "av1018897425", "av1018897511", "av1018897530", "av1018897485"}

        Public Function Accept(ByVal whole As String, ByVal samples As SampleWeather) As WxServerMain.Reply
            Dim values As New Dictionary(Of String, String)
            For i As Integer = 0 To FieldTokens.Length - 1
                Dim p As Integer = whole.IndexOf(FieldTokens(i), StringComparison.Ordinal)
                If p < 0 Then Continue For
                Dim start As Integer = p + FieldTokens(i).Length
                Dim stop1 As Integer = whole.Length
                For j As Integer = 0 To FieldTokens.Length - 1
                    Dim q As Integer = whole.IndexOf(FieldTokens(j), start, StringComparison.Ordinal)
                    If q >= 0 AndAlso q < stop1 Then stop1 = q
                Next
                values(FieldTokens(i)) = whole.Substring(start, stop1 - start)
            Next
            Dim report As String = Nothing
            If Not values.TryGetValue("av1018897485", report) OrElse report.Trim() = "" Then
                Return New WxServerMain.Reply(400, "text/plain", "no report", "PIREP post without a report")
            End If
            Dim n As Integer = samples.AddPosted(Number(values, "av1018897456"), Number(values, "av1018897425"),
                                                 Clean(values, "av1018897511"), Clean(values, "av1018897530"), Clean(values, "av1018897485"))
            Return New WxServerMain.Reply(200, "text/plain", ConfirmToken & " " & n, "PIREP " & n & " kept")
        End Function

        ''' <summary>A coordinate as sent; one the program formatted into something else counts as 0.</summary>
        Private Function Number(ByVal values As Dictionary(Of String, String), ByVal key As String) As Double
            Dim v As String = Nothing, d As Double
            If values.TryGetValue(key, v) AndAlso Double.TryParse(v, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            Return 0
        End Function

        ''' <summary>A field for the PIREP list: its separators ("|", "&lt;=") cannot stand inside a record.</summary>
        Private Function Clean(ByVal values As Dictionary(Of String, String), ByVal key As String) As String
            Dim v As String = Nothing
            If Not values.TryGetValue(key, v) Then Return ""
            Return v.Replace("|", " ").Replace("<=", " ").TrimStart("?"c, "&"c, "/"c)
        End Function
    End Module

#End If
