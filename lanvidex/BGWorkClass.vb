'Runs lines handed to an account window (the control centre's, ButtonZy's) one after another in
'the background, each through the window's CmdDo.
Public Class BGWorkClass
    Public winchat As UserFrm
    Private works As String = ""

    Public Sub BackWork(ByVal work As String)
        works = work
        Dim th As New Threading.Thread(AddressOf _run)
        th.IsBackground = True
        th.Start()
    End Sub

    Private Sub _run()
        For Each line As String In Split(Replace(works, vbCr, ""), vbLf)
            winchat.CmdDo(line)
        Next
    End Sub
End Class
