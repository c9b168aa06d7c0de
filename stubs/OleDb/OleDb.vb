' Stands in for the Jet 4.0 OLE DB provider (Microsoft.Jet.OLEDB.4.0), which does not run here:
' the OleDb calls the programs make are handed to SQLite through Mono.Data.Sqlite.
' The database file is the connection string's Data Source; where it does not exist yet it is
' made from xmvz.sql in the same folder. "?" parameters stay positional, as in OLE DB.

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Friend Conn As SqliteConnection
        Private file As String

        ''' <summary>
        ''' Takes "Provider=...;Data Source=path" and keeps only the path, with "\" turned into "/"
        ''' because SQLite is native code and gets no MONO_IOMAP mapping.
        ''' </summary>
        Public Sub New(ByVal connstr As String)
            file = Mid(connstr, InStr(connstr, "Data Source=", CompareMethod.Text) + Len("Data Source="))
            file = Replace(Split(file, ";")(0), "\", "/")
            Conn = New SqliteConnection("Data Source=" & file)
        End Sub

        Private Shared Making As New Object

        Public Sub Open()
            Dim schema As String = ""
            ' One thread at a time, so a connection opened while the file is being made waits for
            ' the schema. The schema is read before Open makes the file, so a missing xmvz.sql
            ' leaves no empty database behind.
            SyncLock Making
                If Not IO.File.Exists(file) Then
                    schema = IO.File.ReadAllText(IO.Path.GetDirectoryName(file) & "/xmvz.sql", Text.Encoding.UTF8)
                End If
                Conn.Open()
                If schema <> "" Then
                    Using cmd As New SqliteCommand(schema, Conn)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            End SyncLock
        End Sub

        Public Sub Close()
            Conn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Conn.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Friend Cmd As SqliteCommand

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            Cmd = New SqliteCommand(sql, conn.Conn)
            Parameters.list = Cmd.Parameters
        End Sub

        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Return Cmd.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Cmd.ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Cmd.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend list As SqliteParameterCollection

        ''' <summary>
        ''' OLE DB binds the values to the "?" marks in the order they are added and ignores the
        ''' names. SQLite would match names, and a repeated name ("?" in AddSend) would replace the
        ''' value before it, so the value is added without its name.
        ''' </summary>
        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As SqliteParameter
            Return list.AddWithValue(Nothing, value)
        End Function
    End Class

    Public Class OleDbDataReader
        Private dr As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            dr = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return dr.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return dr.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return dr(i)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return dr(name)
            End Get
        End Property

        Public Sub Close()
            dr.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Public SelectCommand As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, conn)
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Using da As New SqliteDataAdapter(SelectCommand.Cmd)
                Return da.Fill(dt)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            SelectCommand.Dispose()
        End Sub
    End Class

End Namespace
