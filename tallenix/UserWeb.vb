' Hosts an ExtendedWebBrowser in this form: the Load handler wires its navigation, completion and
' new-window events, then docks it to fill the form.
Imports tallenix.Module_web
Imports System.Drawing.Imaging
Imports System.Text.Encoding

Public Class UserWEb
    Dim wb As New ExtendedWebBrowser
    Dim Main_form As FormChat

    Private Sub UserWEb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 设置webbrowser控件的属性和事件处理函数
        AddHandler wb.NavigatingExtended, AddressOf wb_NavigatingExtended
        AddHandler wb.DocumentCompleted, AddressOf wb_DocumentCompleted
        AddHandler wb.NewWindowExtended, AddressOf wb_NewWindowExtended

        ' 添加webbrowser控件到窗体
        Me.Controls.Add(wb)
        ' Fill docking keeps the browser sized to the form as it resizes.
        wb.Dock = DockStyle.Fill
        ' With suppression off, page script errors are shown as dialogs rather than silently
        ' ignored.
        wb.ScriptErrorsSuppressed = False
    End Sub

    Private Sub wb_NavigatingExtended(sender As Object, e As Module_web.WebBrowserNavigatingExtendedEventArgs)

    End Sub

    Private Sub wb_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

    End Sub

    Private Sub wb_NewWindowExtended(sender As Object, e As Module_web.WebBrowserNewWindowExtendedEventArgs)

    End Sub
End Class
