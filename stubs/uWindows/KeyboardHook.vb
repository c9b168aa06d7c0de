' Stands in for a system-wide keyboard hook (uWindows.KeyboardHook), which needs Windows. This
' one sees only the keys pressed while one of the program's own windows has the focus: a filter
' on the program's message loop picks out the key messages and raises KeyDown and KeyUp with the
' key and the modifier keys held at the time.
Namespace Global.uWindows

    Public Class KeyboardHook
        Implements System.Windows.Forms.IMessageFilter

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_KEYUP As Integer = &H101
        Private Const WM_SYSKEYDOWN As Integer = &H104
        Private Const WM_SYSKEYUP As Integer = &H105

        Public Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Public Event KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' The caller passes False; this stand-in has no use for the flag.
        Public Sub New(ByVal flag As Boolean)
            System.Windows.Forms.Application.AddMessageFilter(Me)
        End Sub

        Public Sub [Stop]()
            System.Windows.Forms.Application.RemoveMessageFilter(Me)
        End Sub

        ' The key is only watched, never taken: False lets the message go on to its window.
        Public Function PreFilterMessage(ByRef m As System.Windows.Forms.Message) As Boolean Implements System.Windows.Forms.IMessageFilter.PreFilterMessage
            If m.Msg = WM_KEYDOWN Or m.Msg = WM_SYSKEYDOWN Or m.Msg = WM_KEYUP Or m.Msg = WM_SYSKEYUP Then
                Dim key As System.Windows.Forms.Keys = CType(m.WParam.ToInt32(), System.Windows.Forms.Keys)
                ' A system-wide hook reports the left Alt key as LMenu, which the caller waits for.
                ' Key messages report either Alt key as Menu, and Mono's do not tell left from
                ' right, so Alt is reported as LMenu.
                If key = System.Windows.Forms.Keys.Menu Then key = System.Windows.Forms.Keys.LMenu
                key = key Or System.Windows.Forms.Control.ModifierKeys
                Dim e As New System.Windows.Forms.KeyEventArgs(key)
                If m.Msg = WM_KEYDOWN Or m.Msg = WM_SYSKEYDOWN Then
                    RaiseEvent KeyDown(Me, e)
                Else
                    RaiseEvent KeyUp(Me, e)
                End If
            End If
            Return False
        End Function
    End Class

End Namespace
