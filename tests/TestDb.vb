' Points both programs at a new database made from the shipped schema, in a folder of its own.
Module TestDb
    Public Function Fresh() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lvtest" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "xmvz.sql"), IO.Path.Combine(dir, "xmvz.sql"))
        Dim cs As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(dir, "xmvz.mdb")
        lanvidex.PBModule1.connstr = cs
        tallenix.PublicModule.connstr = cs
        Return cs
    End Function
End Module
