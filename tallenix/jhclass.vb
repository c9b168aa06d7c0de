' Loads one row of the sjjh_jhuser table for a named account into an in-memory list of name, value
' and type entries, then lets callers read or update single fields by name. Load_userdata must run
' first: it sets jh_name and fills Datalist, which ReadData searches and WriteData both changes
' and uses to choose how the new value is written back to the row keyed by jh_name. Field names
' match case-insensitively, and a name that is not in the list is neither returned nor written.
Imports System.Data.OleDb
Public Class UserClass
    Public Datalist As New List(Of UserDataTypeClass)
    Public jh_name As String = ""

    ''' <summary>
    ''' Linear, case-insensitive search that returns the first match, or an empty string when the
    ''' key is not loaded, so an absent field and an empty value look the same to the caller.
    ''' </summary>
    Public Function ReadData(ByVal key As String) As String
        Dim re As String = ""
        For Each u As UserDataTypeClass In Datalist
            If LCase(key) = LCase(u.sname) Then
                re = u.svalue
                Exit For
            End If
        Next
        Return re
    End Function
    ''' <summary>
    ''' Returns True only when a row matched. With no row the list stays empty and the result is
    ''' False; any exception clears the list and also gives False.
    ''' </summary>
    Public Function Load_userdata(ByVal name As String) As Boolean
        jh_name = name
        Load_userdata = False
        ' Clearing first keeps a failed or empty lookup from leaving the previous account's fields
        ' behind.
        If Datalist.Count > 0 Then Datalist.Clear()
        Dim sql As String = "select * from sjjh_jhuser where jh_name=?"
        Dim conn As New System.Data.OleDb.OleDbConnection(connstr)
        Try
            conn.Open()
            Dim da As New System.Data.OleDb.OleDbDataAdapter(sql, conn)
            ' OleDb binds parameters by position to each ?, so the name given here is only a label
            ' and the order is what counts.
            da.SelectCommand.Parameters.AddWithValue("@jh_name", jh_name)
            Dim dt As New DataTable
            da.Fill(dt)
            da.Dispose()
            conn.Close()
            conn.Dispose()
            Dim suc As Boolean = False
            ' Only the first row is used if several rows share the name.
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                Dim u As UserDataTypeClass
                u = New UserDataTypeClass
                u.sname = "jh_name"
                ' dr.Item returns Object and is converted to String on assignment; a DBNull column
                ' makes that conversion throw, which ends in the Catch with an empty list.
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_pass"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_pass2"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_zt"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_sex"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_room"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_mp"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_script"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "cookies"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_mdtx"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.str
                Datalist.Add(u)

                ' The stype set for each field decides how WriteData sends it: str and dat values
                ' go as a bound parameter, b and l values are placed directly in the SQL text.
                u = New UserDataTypeClass
                u.sname = "jh_bb"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.b
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "jh_cw"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.b
                Datalist.Add(u)
                u = New UserDataTypeClass
                u.sname = "savevalue"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.dat
                Datalist.Add(u)

                u = New UserDataTypeClass
                u.sname = "jh_dl"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.dat
                Datalist.Add(u)

                u = New UserDataTypeClass
                u.sname = "jh_use"
                u.svalue = dr.Item(u.sname)
                u.stype = Stype_type.l
                Datalist.Add(u)

                suc = True
            End If
            dt.Dispose()
            Load_userdata = suc
        Catch ex As Exception
            Console.Write(ex.Message)
            conn.Dispose()
            Datalist.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Changes the in-memory entry before touching the database; for a key that is not loaded
    ''' nothing happens at all.
    ''' </summary>
    Public Sub WriteData(ByVal key As String, ByVal value As String)
        Dim entry As UserDataTypeClass = Nothing
        For Each u As UserDataTypeClass In Datalist
            If LCase(key) = LCase(u.sname) Then
                u.svalue = value
                entry = u
                Exit For
            End If
        Next
        If IsNothing(entry) Then

        Else
            Dim sql As String = ""
            Dim useParam As Boolean = False

            Select Case entry.stype
                Case Stype_type.str
                    sql = "update sjjh_jhuser set " & key & "=? where jh_name=?"
                    useParam = True
                Case Stype_type.dat
                    sql = "update sjjh_jhuser set " & key & "=? where jh_name=?"
                    useParam = True
                ' Numeric and Boolean fields: "12" or "-3.5" passes the decimal parse and is
                ' written as "=12"; "True" fails that parse, passes Boolean.TryParse and is
                ' written as True; "abc" fails both and the sub exits, with the in-memory entry
                ' already changed and the row unchanged.
                Case Else
                    Dim num As Decimal
                    Dim flag As Boolean
                    If Decimal.TryParse(value, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, num) Then
                        sql = "update sjjh_jhuser set " & key & "=" & value & " where jh_name=?"
                    ElseIf Boolean.TryParse(value, flag) Then
                        sql = "update sjjh_jhuser set " & key & "=" & flag.ToString() & " where jh_name=?"
                    Else
                        Exit Sub
                    End If
            End Select

            Dim conn As New System.Data.OleDb.OleDbConnection(connstr)
            Try
                conn.Open()
                Dim cmd As New OleDbCommand(sql, conn)
                ' Values are added in the order of the ? marks: the value first, then jh_name;
                ' numeric and Boolean statements bind only jh_name.
                If useParam Then cmd.Parameters.AddWithValue("@value", value)
                cmd.Parameters.AddWithValue("@jh_name", jh_name)
                cmd.ExecuteNonQuery()
                conn.Close()
                conn.Dispose()
                cmd.Dispose()
            Catch ex As Exception
                conn.Dispose()
            End Try
        End If
    End Sub
End Class
''' <summary>
''' One loaded field: sname is the column name, svalue its value as text, stype how WriteData sends
''' it.
''' </summary>
Public Class UserDataTypeClass
    Public sname As String = ""
    Public svalue As String = ""
    Public stype As Stype_type
End Class
