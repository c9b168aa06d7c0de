'Reads the garden (or pig) page for an account window's round of ZhongHua or YuangZhu.
Public Class check_hua_Class
    Public win As UserFrm

    ''' <summary>
    ''' How far the garden has grown: the highest growth among the slots of the page's hua list
    ''' (ChatClass.GetHua, a slot being "id,name,growth,actid"). 0 when nothing grows, 100 or more
    ''' once a slot is ripe.
    ''' </summary>
    Public Function check_hua100(ByVal html As String) As Long
        Dim n As Long = 0
        For Each slot As String In (New ChatClass).GetHua(html)
            Dim f() As String = Split(slot, ",")
            If UBound(f) >= 3 AndAlso Val(f(2)) > n Then n = Val(f(2))
        Next
        Return n
    End Function

    ''' <summary>
    ''' The seeds in store: the first number after "种子" on the page, 0 when there is none.
    ''' </summary>
    Public Function get_zongzi(ByVal html As String) As Long
        Dim p As Long = InStr(html, "种子")
        If p <= 0 Then Return 0
        Return Val(Separation2(Mid(html, p + 2, 50)))
    End Function

    Public Sub dangwppin()
    End Sub

    Public Sub huayuan()
    End Sub
End Class
