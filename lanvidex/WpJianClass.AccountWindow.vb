'lanvidex's side of the shared WpJianClass (tallenix/WpJianClass.vb): each account window
'holds its own OL, and the windows take turns through one flag of their own.
Partial Public Class WpJianClass
    Private Shared _sys_wupinrun As Boolean

    Private ReadOnly Property OL As usertype
        Get
            Return formchat.OL
        End Get
    End Property
End Class
