''' <summary>
''' ClassEncode decodes one raw HTTP reply fed to it in pieces as they come from the socket: the
''' body is un-chunked, unzipped (gzip or deflate) and read as text in the page's charset, GB2312
''' when the Content-Type header names none. lanvidex links this file.
''' </summary>
Public Class ClassEncode
    Public url As String = ""
    Public IS_IMG As Boolean = False
    ' Set once the body is complete by Content-Length or by the last chunk. Callers may set it too;
    ' it is never set back to False.
    Public Finish As Boolean = False
    ' Status line and headers, ending with the blank line. Empty until the header block is complete.
    Public httphead As String = ""

    Private raw As New MemoryStream
    Private body() As Byte = {}
    Private Shared latin As Encoding = Encoding.GetEncoding(28591)
    Private Shared gb As Encoding = Encoding.GetEncoding("gb2312")

    Public Sub Add(ByVal buf() As Byte, ByVal n As Integer)
        raw.Write(buf, 0, n)
        Parse()
    End Sub

    ''' <summary>
    ''' The headers followed by the decoded body so far. An image gives the headers alone, and a
    ''' reply whose headers are not complete yet gives what has come, read as GB2312.
    ''' </summary>
    Public Function GetbufString() As String
        If httphead = "" Then Return gb.GetString(raw.ToArray())
        If IS_IMG Then Return httphead
        Dim data() As Byte = body
        Dim contentEncoding As String = LCase(HeadValue("Content-Encoding"))
        If InStr(contentEncoding, "gzip") > 0 Then
            data = Unzip(New GZipStream(New MemoryStream(data), CompressionMode.Decompress))
        ElseIf InStr(contentEncoding, "deflate") > 0 Then
            data = Unzip(New DeflateStream(New MemoryStream(data), CompressionMode.Decompress))
        End If
        Return httphead & PageEncoding().GetString(data)
    End Function

    ' Reads the whole reply again from the raw bytes: headers, then the body by its transfer coding.
    Private Sub Parse()
        Dim bytes() As Byte = raw.ToArray()
        Dim s As String = latin.GetString(bytes)
        Dim p As Integer = s.IndexOf(vbCrLf & vbCrLf)
        If p < 0 Then Exit Sub
        p = p + 4
        httphead = gb.GetString(bytes, 0, p)
        Dim chunked As Boolean = InStr(LCase(HeadValue("Transfer-Encoding")), "chunked") > 0
        Dim contentLength As String = HeadValue("Content-Length")
        Dim ms As New MemoryStream
        If chunked Then
            Do
                Dim lineEnd As Integer = s.IndexOf(vbCrLf, p)
                If lineEnd < 0 Then Exit Do
                Dim size As Integer = Convert.ToInt32(Trim(Split(s.Substring(p, lineEnd - p), ";")(0)), 16)
                If size = 0 Then
                    Finish = True
                    Exit Do
                End If
                p = lineEnd + 2
                ms.Write(bytes, p, Math.Min(size, bytes.Length - p))
                p = p + size + 2
                If p > bytes.Length Then Exit Do
            Loop
        Else
            Dim n As Integer = bytes.Length - p
            If IsNumeric(contentLength) Then
                If n >= CLng(contentLength) Then
                    n = CInt(contentLength)
                    Finish = True
                End If
            End If
            ms.Write(bytes, p, n)
        End If
        body = ms.ToArray()
    End Sub

    Private Function HeadValue(ByVal name As String) As String
        Dim valueStart As Integer = InStr(httphead, vbCrLf & name & ":", CompareMethod.Text)
        If valueStart <= 0 Then Return ""
        valueStart = valueStart + Len(vbCrLf & name & ":")
        Dim valueEnd As Integer = InStr(valueStart, httphead, vbCrLf)
        If valueEnd <= 0 Then Return ""
        Return Trim(Mid(httphead, valueStart, valueEnd - valueStart))
    End Function

    ' Keeps whatever could be unzipped, so a reply still arriving gives the text so far.
    Private Function Unzip(ByVal z As Stream) As Byte()
        Dim ms As New MemoryStream
        Dim b(4095) As Byte
        Try
            Dim n As Integer = z.Read(b, 0, b.Length)
            While n > 0
                ms.Write(b, 0, n)
                n = z.Read(b, 0, b.Length)
            End While
        Catch ex As Exception
        End Try
        Return ms.ToArray()
    End Function

    ' The charset of the Content-Type header, else GB2312.
    Private Function PageEncoding() As Encoding
        Dim m As Match = Regex.Match(HeadValue("Content-Type"), "charset\s*=\s*[""']?([\w\-]+)", RegexOptions.IgnoreCase)
        Try
            If m.Success Then Return Encoding.GetEncoding(m.Groups(1).Value)
        Catch ex As Exception
        End Try
        Return gb
    End Function
End Class
