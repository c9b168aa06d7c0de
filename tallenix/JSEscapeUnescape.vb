''' <summary>
''' Converts strings to and from percent escapes. Escape keeps letters and digits and writes every
''' other character as %XX or %uXXXX in uppercase hex. Unescape turns both forms back, using isHex
''' to check each digit, and both return Nothing for Nothing.
''' </summary>
Public Class JSEscapeUnescape

    Public Shared Function Escape(ByVal src As String) As String
        If src Is Nothing Then Return Nothing

        Dim sb As New StringBuilder
        For i As Integer = 0 To src.Length - 1
            Dim ch As Char = src(i)
            ' Cased letters of any script, such as é, stay as they are; uncased ones, such as
            ' Chinese characters, get the %u form.
            If Char.IsDigit(ch) Or Char.IsLower(ch) Or Char.IsUpper(ch) Then
                sb.Append(ch)
            ElseIf AscW(ch) < &H100 Then
                sb.Append("%")
                ' Pads to two digits: a tab (9) gives %09 and a space (32) gives %20.
                If AscW(ch) < &H10 Then sb.Append("0")
                sb.Append(Hex(AscW(ch)))
            Else
                sb.Append("%u")
                ' A code of &H100 or more has at least three hex digits, so one zero makes four:
                ' &H3A9 gives %u03A9.
                If AscW(ch) < &H1000 Then sb.Append("0")
                sb.Append(Hex(AscW(ch)))
            End If
        Next
        Return sb.ToString()
    End Function

    Private Shared Function isHex(ByVal ch As Char) As Boolean
        If (Asc(ch) >= &H30 And Asc(ch) <= &H39) Or (Asc(ch) >= &H61 And Asc(ch) <= &H66) Or (Asc(ch) >= &H41 And Asc(ch) <= &H46) Then
            Return True
        End If
        Return False
    End Function

    Public Shared Function Unescape(ByVal src As String) As String
        If (src Is Nothing) Then Return Nothing

        Dim sb As New StringBuilder
        Dim lastPos As Integer = 0
        Dim pos As Integer = 0
        Dim ch As Char

        While lastPos < src.Length
            pos = src.IndexOf("%", lastPos)
            If pos = lastPos Then
                ' The %u form is tried first and needs all six characters inside the string, so
                ' "%u4E2D" becomes one character.
                If pos + 6 <= src.Length AndAlso (src(pos + 1) = "u"c Or src(pos + 1) = "U"c) AndAlso isHex(src(pos + 2)) AndAlso isHex(src(pos + 3)) AndAlso isHex(src(pos + 4)) AndAlso isHex(src(pos + 5)) Then
                    ch = ChrW(Int32.Parse(src.Substring(pos + 2, 4), Globalization.NumberStyles.AllowHexSpecifier))
                    sb.Append(ch)
                    lastPos = pos + 6
                ElseIf pos + 3 <= src.Length AndAlso isHex(src(pos + 1)) AndAlso isHex(src(pos + 2)) Then
                    ch = ChrW(Int32.Parse(src.Substring(pos + 1, 2), Globalization.NumberStyles.AllowHexSpecifier))
                    sb.Append(ch)
                    lastPos = pos + 3
                Else
                    ' A % without valid digits after it, as in "%zz", is copied, and the scan
                    ' moves on by one.
                    sb.Append(src.Substring(pos, 1))
                    lastPos = pos + 1
                End If
            ElseIf pos = -1 Then
                sb.Append(src.Substring(lastPos))
                lastPos = src.Length
            Else
                ' Copies the plain text up to the next %, which the following pass decodes.
                sb.Append(src.Substring(lastPos, pos - lastPos))
                lastPos = pos
            End If
        End While

        Return sb.ToString()
    End Function
End Class
