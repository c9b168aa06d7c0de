''' <summary>
''' ChatClass checks game pages against "##"-separated word lists and reads form values and the
''' garden slots from them. lanvidex links this file.
''' </summary>
Public Class ChatClass

    ''' <summary>
    ''' True when any keyword appears in html, ignoring case. Empty pieces (as after a trailing "##")
    ''' are skipped, and a list with no keyword in it asks for nothing, so it gives True; callers
    ''' that need a keyword test for "" first.
    ''' </summary>
    Public Function CheckKeyWords(ByVal html As String, ByVal keywords As String) As Boolean
        Dim any As Boolean = False
        For Each w As String In Split(keywords, "##")
            If w <> "" Then
                any = True
                If InStr(html, w, CompareMethod.Text) > 0 Then Return True
            End If
        Next
        Return Not any
    End Function

    ''' <summary>
    ''' True when one of the "##"-separated fail words stored under the settings key appears in html,
    ''' ignoring case. No fail words give False.
    ''' </summary>
    Public Function CheckErrWords(ByVal html As String, ByVal key As String) As Boolean
        For Each w As String In Split(ini_r_w("", key, 0, "", 0), "##")
            If w <> "" And InStr(html, w, CompareMethod.Text) > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Each $name$ in the template becomes the value of the page's &lt;input name=name value=…&gt;
    ''' ("" when the page has no such input). %…% placeholders are left for the caller.
    ''' </summary>
    Public Function GetInputValue(ByVal html As String, ByVal template As String) As String
        Dim nameStart As Integer = InStr(template, "$")
        Do While nameStart > 0
            Dim nameEnd As Integer = InStr(nameStart + 1, template, "$")
            If nameEnd <= 0 Then Exit Do
            Dim value As String = InputValue(html, Mid(template, nameStart + 1, nameEnd - nameStart - 1))
            template = Left(template, nameStart - 1) & value & Mid(template, nameEnd + 1)
            nameStart = InStr(nameStart + Len(value), template, "$")
        Loop
        Return template
    End Function

    ''' <summary>
    ''' The slots of the garden or pig page (hua.asp). The page lists them in its script variable
    ''' hua, each slot "…,…,…,actid" followed by "|", so n slots give n + 1 elements, the last one
    ''' empty; a page without the list gives a single empty element.
    ''' </summary>
    Public Function GetHua(ByVal html As String) As String()
        Dim m As Match = Regex.Match(html & "", "\bhua\s*=\s*[""']([^""']*)[""']", RegexOptions.IgnoreCase)
        Return Split(m.Groups(1).Value, "|")
    End Function

    ' Quotes around the attributes are optional and name and value may come in either order.
    Private Function InputValue(ByVal html As String, ByVal name As String) As String
        For Each tag As Match In Regex.Matches(html & "", "<input\b[^>]*>", RegexOptions.IgnoreCase)
            If String.Compare(Attr(tag.Value, "name"), name, True) = 0 Then Return Attr(tag.Value, "value")
        Next
        Return ""
    End Function

    Private Function Attr(ByVal tag As String, ByVal a As String) As String
        Dim m As Match = Regex.Match(tag, "\s" & a & "\s*=\s*(""([^""]*)""|'([^']*)'|([^\s>]*))", RegexOptions.IgnoreCase)
        Return m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value
    End Function
End Class
