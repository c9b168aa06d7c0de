' Stands in for GetForegroundWindow of user32.dll, which needs Windows. A module, so the chat
' window's call reaches it by its plain name: it returns the handle of this program's window that
' holds the focus, or IntPtr.Zero when none does.
Module user32

    Public Function GetForegroundWindow() As IntPtr
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If f.ContainsFocus Then Return f.Handle
        Next
        Return IntPtr.Zero
    End Function

End Module
