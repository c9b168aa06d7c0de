'The account's timed events, listed with their remaining time in ListView1 while it is online: the
'next line of its script, due when its rest (OL.timeout) is over, and the next garden round.
Public Class scheduleEvent
    Public Class RemainingObj
        Public name As String = ""
        Public remainingTime As String = ""
    End Class

    Public win As UserFrm

    ''' <summary>
    ''' The events whose name holds filter; "" gives them all.
    ''' </summary>
    Public Function getRemainingTime(ByVal filter As String) As RemainingObj()
        Dim list As New List(Of RemainingObj)
        If win.Script.worklist.Count > 0 Then Add(list, win.Script.readnext(), win.OL.timeout, filter)
        If win.OL.zhonghua Then Add(list, "种花", win.OL.hua_times - win.OL.hua_time_cont, filter)
        Return list.ToArray()
    End Function

    Private Sub Add(ByVal list As List(Of RemainingObj), ByVal name As String, ByVal secs As Long, ByVal filter As String)
        If InStr(name, filter) <= 0 Then Exit Sub
        If secs < 0 Then secs = 0
        list.Add(New RemainingObj With {.name = name, .remainingTime = TimeSpan.FromSeconds(secs).ToString()})
    End Sub
End Class
