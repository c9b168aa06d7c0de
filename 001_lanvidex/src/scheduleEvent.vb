'The account's timed events, listed with their remaining time in ListView1.
Public Class scheduleEvent
    Public Class RemainingObj
        Public name As String = ""
        Public remainingTime As String = ""
    End Class

    Public Function getRemainingTime(ByVal filter As String) As RemainingObj()
        Throw New NotImplementedException("issue 8")
    End Function
End Class
