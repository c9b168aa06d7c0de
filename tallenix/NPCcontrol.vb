'The NPC and mission panel of the chat window ("任务"): on its NPC tab the background NPC work
'(FormChat.rndsj_funcok2: pick up NPC items, repair, supply) is switched on and off, and on its
'mission tab the martial art for missions is kept in the setting <name>_npcmiss_wg.
Public Class NPCcontrol
    Public formchat As FormChat

    Public Sub FormStart(ByVal win As FormChat)
        formchat = win
    End Sub

    ' Starts the background NPC work's clock; only a window that FormStart joined has one.
    Public Sub StartHnpc()
        If formchat Is Nothing Then Exit Sub
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If OL.rndsj_bgrun Then formchat.rndsj_funcok2()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        OL.rndsj_bgrun = CheckBox1.Checked
    End Sub

    Private Sub TextBoxWg_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxWg.TextChanged
        ini_r_w("", OL.name & "_npcmiss_wg", "", TextBoxWg.Text, 1)
    End Sub

    ' A double-click on the border hides the panel.
    Private Sub NPCcontrol_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        Me.Visible = False
    End Sub
End Class
