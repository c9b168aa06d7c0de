'Raises its event once a second on a worker thread while Enabled; lanvidex links this file.
Public Class IntervalCls
    Public Event [event](ByVal sender As Object)
    Private WithEvents tm As New System.Timers.Timer(1000)

    Public Property Enabled As Boolean
        Get
            Return tm.Enabled
        End Get
        Set(ByVal value As Boolean)
            tm.Enabled = value
        End Set
    End Property

    Private Sub tm_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tm.Elapsed
        RaiseEvent [event](Me)
    End Sub
End Class
