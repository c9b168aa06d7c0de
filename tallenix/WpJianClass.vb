Imports System.Data.OleDb
Imports System.Net.Dns


#Region "类定义"
''' <summary>
''' WpJianClass accepts items offered in chat text on a background thread. It serves tallenix's
''' chat window and lanvidex's account window (lanvidex links this file; its WpJianClass.AccountWindow.vb gives
''' the account window's own OL), so the window is taken late bound.
''' </summary>
Partial Public Class WpJianClass
    Public formchat As Object
    Public myname As String = ""
    Public towho As String = ""
    Public says As String = ""
    Private Shared wupinLock As New Object
    '//每个线程中只运行一个

    Sub rndsj_pro(ByVal myn As String, ByVal who As String, ByVal sy As String, ByVal win As Object)
        formchat = win
        myname = myn
        towho = who
        says = sy
        Dim TH As New System.Threading.Thread(AddressOf _run)
        TH.Start()
    End Sub

    Sub _run()

        Dim args() As String
        Dim i As Int64 = 0
        Dim m As Int64 = 0
        Dim fun As Int64 = 0
        Dim callText As String = ""
        Dim excluded As String = ""
        i = 0
        ' Waits up to about 20 seconds (200 × 100 ms) for another run to clear _sys_wupinrun, then
        ' proceeds anyway. The lock lets one run at a time wait and take the flag, so two runs
        ' cannot both see it clear.
        SyncLock wupinLock
            While _sys_wupinrun '//排队
                i = i + 1
                If i > 200 Then
                    Exit While
                End If
                System.Threading.Thread.Sleep(100)
            End While
            ''//开始处理
            _sys_wupinrun = True '//锁定处理线程
        End SyncLock
        i = InStr(says, "parent.chatfunc(", CompareMethod.Text) '//是否有回复
        While i > 0
            ''//分析是否一值物品
            If InStr(says, ",'" & OL.name & "','一键物品','物品',", CompareMethod.Text) > 0 Then
                args = Split("不知道," & OL.name & ",一键物品,物品,1,1,,", ",")
                Dim query As String = "s1=" & escape(args(0)) & "&s2=" & escape(args(1)) & "&s3=" & escape(args(2)) & "&s4=" & escape(args(3)) & "&s5=" & escape(args(4)) & "&s6=" & escape(args(5)) & "&s7=" & escape(args(6))

                Dim strRetPage As String = formchat.SockExe2("/chat/action.asp?" & query, "POST", "submit=" & URLEncode("确定"), "http://%host%/chat/jhchat.asp", "", 3)
                Exit While
            End If

            i = i + Len("parent.chatfunc(")
            m = InStr(i, says, ")", CompareMethod.Text)
            ' Stops at a call that has no closing bracket after it.
            If m <= i Then Exit While
            callText = Mid(says, i, m - i)
            callText = Replace(callText, "'", "") '//解析返回
            args = Split(callText, ",")
            ' Only calls with exactly seven arguments, addressed to this player or to 大家, are
            ' handled. The fourth argument is the item name.
            If UBound(args) = 6 Then
                If args(1) = OL.name Or args(1) = "大家" Then
                    excluded = ""
                    ' Exclusion list. Items named here are never accepted, and the optional groups
                    ' are added unless their OL flags are set.
                    excluded = "1级会员卡,3级会员卡,4级会员卡,2级会员卡,5级会员卡,"
                    excluded = excluded & "精制当归,米酒,金创药,桃酥,仙芝草,大补丸,灵葫仙丹,药王圣水,天仙玉露,"
                    If Not OL.jian_xiantian Then excluded = excluded & "圣战,天魔,战神,玄天,"
                    If Not OL.jian_hudei Then excluded = excluded & "镇天,蝴蝶,极品灵芝草,小鲤鱼,大草鱼,冰水,矿石,铁块,金币,硝酸,"
                    ' Matching is by substring, so an item whose name contains an excluded name is
                    ' also skipped.
                    If Not find_wu(args(3), excluded) Then
                        Dim query As String = "s1=" & escape(args(0)) & "&s2=" & escape(args(1)) & "&s3=" & escape(args(2)) & "&s4=" & escape(args(3)) & "&s5=" & escape(args(4)) & "&s6=" & escape(args(5)) & "&s7=" & escape(args(6))

                        Dim strRetPage As String = formchat.SockExe2("/chat/action.asp?" & query, "POST", "submit=" & URLEncode("确定"), "http://%host%/chat/jhchat.asp", "", 3)
                        fun = 0
                        Threading.Thread.Sleep(200)
                    End If
                End If
            End If
            System.Threading.Thread.Sleep(100)
            ' The next search starts at the closing bracket of the call just handled.
            i = InStr(m, says, "parent.chatfunc(", CompareMethod.Text) '//是否有回复

        End While
        _sys_wupinrun = False

    End Sub


    ''' <summary>
    ''' Returns True if any trimmed, non-empty entry of the comma list occurs in htm, ignoring case.
    ''' A list with no comma is never searched and gives False.
    ''' </summary>
    Function find_wu(ByVal htm As String, ByVal wu As String) As Boolean
        '//当前物品的查找
        Dim i As Long
        Dim wu_arr() As String
        Dim wu_i As String
        Dim fun As Boolean = False
        wu_arr = Split(wu, ",")
        If UBound(wu_arr) > 0 Then
            For i = 0 To UBound(wu_arr)
                wu_i = Trim(wu_arr(i))
                If (InStr(htm, wu_i, CompareMethod.Text) > 0) And (wu_i <> "") Then
                    fun = True
                    Exit For
                End If
            Next
        End If
        find_wu = fun
    End Function
    Function escape(ByVal ss As String) As String
        escape = JSEscapeUnescape.Escape(ss)
        Exit Function
    End Function
End Class
#End Region
