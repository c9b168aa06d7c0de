' Stands in for an extended WebBrowser control whose extra events, NavigatingExtended and
' NewWindowExtended, come from the Windows browser's own event sink, which is not there off
' Windows. Here they are raised from the WebBrowser's own Navigating and NewWindow, and cancelling
' them cancels those. (Under Mono the WebBrowser is created but has no engine, so it loads nothing.)
Public Module Module_web

    Public Class ExtendedWebBrowser
        Inherits System.Windows.Forms.WebBrowser

        Public Event NavigatingExtended As EventHandler(Of WebBrowserNavigatingExtendedEventArgs)
        Public Event NewWindowExtended As EventHandler(Of WebBrowserNewWindowExtendedEventArgs)

        Protected Overrides Sub OnNavigating(ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs)
            Dim x As New WebBrowserNavigatingExtendedEventArgs
            RaiseEvent NavigatingExtended(Me, x)
            e.Cancel = x.Cancel
            MyBase.OnNavigating(e)
        End Sub

        Protected Overrides Sub OnNewWindow(ByVal e As System.ComponentModel.CancelEventArgs)
            Dim x As New WebBrowserNewWindowExtendedEventArgs
            RaiseEvent NewWindowExtended(Me, x)
            e.Cancel = x.Cancel
            MyBase.OnNewWindow(e)
        End Sub
    End Class

    Public Class WebBrowserNavigatingExtendedEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class

    Public Class WebBrowserNewWindowExtendedEventArgs
        Inherits System.ComponentModel.CancelEventArgs
    End Class

End Module
