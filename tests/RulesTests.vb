''' <summary>
''' Checks the plain text helpers that both programs share, and the script list of WorkClass. The
''' helpers URL-encode text as GBK bytes with a space written as plus, and pull the first digit run
''' out of status text, keeping a minus sign. WorkClass splits each script line into a command and
''' an argument.
''' </summary>
Public Class RulesTests
    <Fact>
    Public Sub URLEncode_writes_GBK_bytes_of_Chinese_text()
        Assert.Equal("%D6%D0%CE%C4+a1%2C", lanvidex.PBModule1.URLEncode("中文 a1,"))
        Assert.Equal("%D6%D0%CE%C4+a1%2C", tallenix.PublicModule.URLEncode("中文 a1,"))
    End Sub

    <Fact>
    Public Sub Separation_takes_the_first_run_of_digits()
        Assert.Equal("120", lanvidex.PBModule1.Separation("体力 120/300"))
        Assert.Equal("", tallenix.PublicModule.Separation("无"))
        Assert.Equal("-50", lanvidex.PBModule1.Separation2("<b>体力</b>:-50点"))
        Assert.Equal("-50", tallenix.PublicModule.Separation2("体力:-50点"))
    End Sub

    <Fact>
    Public Sub Script_lines_are_parsed_jumped_to_and_repeated()
        Dim w As New lanvidex.WorkClass
        For Each line As String In {"/REM$ start", "/say$ 大家&你好", "", "/休息$ 3"}
            w._Add(line)
        Next
        ' The empty line is dropped, so four inputs give three entries.
        Assert.Equal(3, w.worklist.Count)
        Assert.Equal("rem", w.worklist(0).comm)
        Assert.Equal("start", w.worklist(0).sy)
        Assert.Equal("大家&你好", w.worklist(1).sy)
        w.WorkIP = 2
        ' read returns the entry at WorkIP and then moves on, wrapping from the last entry back to
        ' index 0; the command comes back lowercased.
        Assert.Equal("/休息$ 3", w.read())
        Assert.Equal("/rem$ start", w.read())
        w.Jmp("start")
        Assert.Equal(0, w.WorkIP)
    End Sub
End Class
