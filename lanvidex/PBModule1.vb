' Holds the program's shared global state and helper routines: text encoders and number extractors
' for web text, access to an Access database through OleDb, a settings cache mirrored to the
' sjjh_system table, registry read/write helpers, HTTP and folder utilities, and a
' registration-key check. The key check runs through regInit, which records a first-seen time (cT)
' and a latest-seen time (nT) under rPath in HKEY_LOCAL_MACHINE. It then calls getNow to stop the
' program if the clock is behind nT, and passes any stored key to checkReg. checkReg decrypts the
' key with the embedded public key and verifies its hash, machine id and validity period.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.Win32
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Security

Module PBModule1
    Public enum W_R_TYPE_NUM
        read
        write
    End Enum
    Public enum OPT_TYPE_NUM
        system
        user
    End Enum
    Public Structure Z_h_type
        dim obj As Object
        dim tt As Long
    End Structure
    '定义交互数据
    Public Structure Sockconttype
        Dim SockcontMax As Long
        Dim sockCont As Long
        Dim ConNetCont As Long
        Dim Wiat As Long
        Dim Lock As Object
    End Structure
    Public Structure JH_Data_Type '交互数据
    Dim host As String
    Dim ip As String
    Dim port As Integer
    Dim autologin As Boolean
    Dim autofuhuo As Boolean
    Dim chroomtime As Long '上次进入房间的时间
    Dim logintime As Long
    Dim reonlinetime As Long
    End Structure
    Public Const LoadUserMax_Num As Long = 5000
    Public Huayuan_Public As Z_h_type
    '交互
    Public JH_Data As JH_Data_Type
    Public SockCont As Sockconttype
    Public Ctrl_Data As CtrlPKType
    Public Structure CtrlPKType
        Dim Killname As String
        Dim group() As String '攻击组
        Dim Ctrl_Name As String
    End Structure

    ''' <summary>
    ''' Every database helper below opens its own new connection with this string to the Jet 4.0
    ''' .mdb file in the data folder under the startup directory.
    ''' </summary>
    Public connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\data\xmvz.mdb"
    Public TestUser As Boolean = False
    Public Sjjh_System_Test_Sw As Boolean = False
    Public APPlication_ExitSW As Boolean = False
    ''' <summary>
    ''' In-memory cache of settings used by ini_r_w; names are matched after lowercasing.
    ''' </summary>
    Public SystemSetupList As New List(Of SystemSetupClass)
    Public Sjjh_5ajh_Grade As Long = 0
    Public ScriptFuncData As New FuncWorkClass
    Public DebugOutput As Boolean = False
    Public Sock_list As New List(Of Winsock)
    Public LockHost As String = ""
    Public LockPort As Integer = 80
    Public Http_head_Server As String = ""
    Public Sock_ConNetCont As Short = 2
    Public ATUO_LOGIN_TMIE_SW As Boolean = True
    Public TTNEW_DATA_GET As Boolean = False
    Public logintime As Long = 0
    Public dqtime As String = ""
    Public AppVersion As String = ""

    ''' <summary>
    ''' Takes the first address from the DNS lookup whose text is non-empty. If the lookup throws or
    ''' returns no addresses, it falls back to JH_Data.ip.
    ''' </summary>
    Public Function GetMyIP(ByVal host As String) As String
        Dim ip As String
        Dim hostInfo As IPHostEntry
        Try
            ip = JH_Data.ip
            hostInfo = Dns.GetHostEntry(host)
            For Each address As IPAddress In hostInfo.AddressList
                If address.ToString() <> "" Then
                    ip = address.ToString()
                    Exit For
                End If
            Next
        Catch ex As Exception
            ip = JH_Data.ip
        End Try
        Return ip
    End Function

    ''' <summary>
    ''' Form-style encoding: ASCII letters and digits pass through, a space becomes "+", and every
    ''' other character becomes %XX from its Asc code. Errors are swallowed and whatever was built
    ''' so far is returned.
    ''' </summary>
    Public Function URLEncode(ByVal strInput As String) As String
        Dim strOutput As String
        strOutput = ""
        Dim i, intAscii As Short
        Dim strHex As String
        Dim intLen As Short
        Try
            intAscii = 0
            strHex = ""
            i = 0
            intLen = Len(strInput)
            If intLen <= 0 Then Return ""
            For i = 1 To Len(strInput)
                intAscii = Asc(Mid(strInput, i, 1))
                ' And binds tighter than Or, so this tests three ranges: 48–57 digits, 65–90 upper
                ' case and 97–122 lower case.
                If intAscii < 58 And intAscii > 47 Or intAscii < 91 And intAscii > 64 Or intAscii < 123 And intAscii > 96 Then
                    strOutput &= Chr(intAscii)
                ElseIf intAscii = 32 Then
                    strOutput &= "+"
                Else
                    strHex = Trim(Hex(intAscii))
                    ' Codes below 16 give a single hex digit and need a leading zero, e.g. tab 9
                    ' gives "%09", while "," 44 gives "%2C".
                    strOutput = strOutput & IIf(Math.Abs(intAscii) < 16, "%0", "%") & Mid(strHex, 1, 2)
                    ' A double-byte Asc value yields four hex digits, which are emitted as a
                    ' second %XX pair.
                    If Len(strHex) >= 4 Then strOutput = strOutput & "%" & Mid(strHex, 3, 2)
                End If
            Next
        Catch ex As Exception
        End Try
        Return strOutput
    End Function

    ''' <summary>
    ''' Percent-encodes each UTF-16 code unit as UTF-8 bytes: below 0x80 the character is kept as
    ''' is, below 0x800 it becomes two bytes, otherwise three. Each half of a surrogate pair is
    ''' encoded on its own.
    ''' </summary>
    Public Function UTF8Encode_ForJs(ByVal szInput As String) As String
        Dim nLength, nCode As Long
        Dim szRet As String = ""
        Dim szTemp, szChar As String
        Dim i As Long
        If szInput = "" Then
            Return szInput
        Else
            nLength = Len(szInput)
            For i = 1 To nLength
                szChar = Mid(szInput, i, 1)
                nCode = AscW(szChar)
                ' Keeps the code in 0–65535 should AscW return a negative value.
                If nCode < 0 Then nCode = nCode + 65536
                ' 65408 is 0xFF80, so a zero result means the code is below 128; on the next test,
                ' 63488 (0xF800) means below 2048.
                If (nCode And 65408) = 0 Then
                    szRet &= szChar
                ElseIf (nCode And 63488) = 0 Then
                    ' Example é (233): 233\64=3, and 3 Or 192=195 gives C3; 233 And 63=41, and 41
                    ' Or 128=169 gives A9; the result is "%C3%A9".
                    szTemp = "%" & Hex(nCode \ 64 Or 192) & "%" & Hex(nCode And 63 Or 128)
                    szRet &= szTemp
                Else
                    szTemp = "%" & Hex(nCode \ 4096 Or 224) & "%" & Hex(nCode \ 64 And 63 Or 128) & "%" & Hex(nCode And 63 Or 128)
                    szRet &= szTemp
                End If
            Next
            Return szRet
        End If
    End Function

    ''' <summary>
    ''' Returns the first run of ASCII digits in the trimmed text, e.g. "abc 123x45" gives "123".
    ''' Text with no digit gives "", because the second loop then cuts at position 1.
    ''' </summary>
    Public Function Separation(ByVal text As String) As String
        Dim i, nAsc As Long
        Try
            text = Trim(text)
            If Len(text) = 0 Then Return ""
            For i = 1 To Len(text)
                nAsc = Asc(Mid(text, i, 1))
                If nAsc > 47 And nAsc < 58 Then
                    ' Drops everything before the first digit.
                    text = Mid(text, i, Len(text) - i + 1)
                    Exit For
                End If
            Next
            For i = 1 To Len(text)
                nAsc = Asc(Mid(text, i, 1))
                If nAsc < 48 Or nAsc > 57 Then
                    ' Cuts at the first non-digit; if the text is all digits, the loop ends
                    ' without cutting.
                    text = Mid(text, 1, i - 1)
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return text
    End Function

    ''' <summary>
    ''' Removes anything from "&lt;" to the next "&gt;" and then extracts the first integer, keeping
    ''' a minus sign that directly precedes it. Example "&lt;b&gt;HP:&lt;/b&gt; -35/100" becomes
    ''' "HP: -35/100", then "-35/100", then "-35".
    ''' </summary>
    Public Function Separation2(ByVal text As String) As String
        Dim nStart, nEnd As Long
        nEnd = 0
        nStart = InStr(text, "<", CompareMethod.Text)
        Do While nStart > 0
            nEnd = InStr(nStart, text, ">", CompareMethod.Text)
            If nEnd > 0 Then
                Dim strTag As String = Mid(text, nStart, nEnd - nStart + 1)
                ' Replace removes every case-insensitive copy of the tag, not only the one found;
                ' the loop stops when a "<" has no closing ">".
                text = Replace(text, strTag, "", 1, -1, CompareMethod.Text)
            Else
                Exit Do
            End If
            nStart = InStr(text, "<", CompareMethod.Text)
        Loop
        Dim i, nAsc As Long
        Try
            If Len(text) = 0 Then Return ""
            text = Trim(text)
            For i = 1 To Len(text)
                nAsc = Asc(Mid(text, i, 1))
                If nAsc > 47 And nAsc < 58 Then
                    If i > 1 Then
                        ' Steps back one position so that the cut starts at the minus sign; the
                        ' loop exits right after, so changing i is harmless.
                        If Mid(text, i - 1, 1) = "-" And i > 1 Then i = i - 1
                    End If
                    text = Mid(text, i, Len(text) - i + 1)
                    Exit For
                End If
            Next
            For i = 1 To Len(text)
                nAsc = Asc(Mid(text, i, 1))
                ' A "-" is tolerated only at position 1. Digit-free text that starts with "-"
                ' therefore yields "-".
                If (nAsc < 48 Or nAsc > 57) And Not (i = 1 And nAsc = 45) Then
                    text = Mid(text, 1, i - 1)
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return text
    End Function

    ''' <summary>
    ''' Runs a statement on a fresh connection. Both open and execute errors are written to the
    ''' console and not rethrown, so the caller gets no failure signal.
    ''' </summary>
    Public Sub SqlFunc(ByVal sql As String)
        Dim conn As New OleDbConnection(connstr)
        Try
            conn.Open()
            Dim cmd As New OleDbCommand(sql, conn)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                Console.Write(ex.Message)
            End Try
            conn.Close()
            conn.Dispose()
        Catch ex As Exception
            Console.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns column 0 of the last row read, because each row overwrites ret. It returns "" when
    ''' there are no rows or when CStr fails, for example on DBNull.
    ''' </summary>
    Public Function GetSqlValue(ByVal sql As String) As String
        Dim conn As OleDbConnection
        Dim ret As String = ""
        conn = New OleDbConnection(connstr)
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Try
            conn.Open()
            cmd = New OleDbCommand(sql, conn)
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                While dr.Read()
                    Try
                        ret = CStr(dr(0))
                    Catch ex As Exception
                        ret = ""
                    End Try
                End While
            End If
            dr.Close()
            dr = Nothing
            conn.Close()
            conn.Dispose()
        Catch ex As Exception
        Finally
            ' Runs on every path so the connection is closed even if the reader throws; Close on
            ' an already closed connection does nothing.
            conn.Close()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Reads come only from SystemSetupList, never the database. The value returned is the cached
    ''' one found before any write, so a write returns the previous value, or "" for a new name.
    ''' </summary>
    Public Function ini_r_w(ByVal fname As String, ByVal key As String, ByVal opt As OPT_TYPE_NUM, ByVal str As String, ByVal wr As Long) As String
        Dim ret As String = ""
        Dim setup As SystemSetupClass
        Dim cmd As OleDbCommand
        Dim conn As OleDbConnection
        Dim dr As OleDbDataReader
        Dim sql As String
        Try
            setup = Nothing
            key = LCase(key)
            For Each item As SystemSetupClass In SystemSetupList
                If LCase(item.sname) = key Then
                    ret = item.svalue
                    setup = item
                    Exit For
                End If
            Next
            ' Any value other than user is forced to system. The value is stored as its enum
            ' integer, 0 for system and 1 for user.
            If opt <> OPT_TYPE_NUM.user Then opt = OPT_TYPE_NUM.system
            ' Only wr=1 writes: it creates or updates the cache entry, then inserts or updates the
            ' matching row.
            If wr = 1 Then
                If IsNothing(setup) Then
                    setup = New SystemSetupClass
                    setup.sname = key
                    setup.stype = 0
                    setup.Sreadme = ""
                    SystemSetupList.Add(setup)
                End If
                ' The cache keeps str untrimmed, while the database receives Trim(str).
                setup.svalue = str
                Try
                    conn = New OleDbConnection(connstr)
                    conn.Open()
                    cmd = New OleDbCommand("select svalue from sjjh_system where sname=?", conn)
                    cmd.Parameters.AddWithValue("@sname", key)
                    sql = ""
                    dr = cmd.ExecuteReader()
                    ' The select only decides between insert and update.
                    If Not dr.HasRows Then
                        sql = "insert into sjjh_system(sname,svalue,stype,readme) values(?,?," & CInt(opt) & ",'无')"
                        cmd = New OleDbCommand(sql, conn)
                        cmd.Parameters.AddWithValue("@sname", key)
                        cmd.Parameters.AddWithValue("@svalue", Trim(str))
                    Else
                        ' OleDb binds "?" placeholders by position, not by name, so the parameters
                        ' must be added in placeholder order: svalue first, then sname.
                        sql = "update sjjh_system set svalue=?,stype=" & CInt(opt) & " where sname=?"
                        cmd = New OleDbCommand(sql, conn)
                        cmd.Parameters.AddWithValue("@svalue", Trim(str))
                        cmd.Parameters.AddWithValue("@sname", key)
                    End If
                    ' The reader must be closed before another command runs on the same
                    ' connection.
                    dr.Close()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                    dr = Nothing
                    conn.Dispose()
                Catch ex As Exception
                Finally
                    If Not IsNothing(dr) Then dr.Close()
                    If Not IsNothing(conn) Then conn.Close()
                End Try
            End If
        Catch ex As Exception
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Trims the text and doubles single quotes so it can sit inside a quoted SQL literal, e.g.
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Public Function SqlZy(ByVal sql As String) As String
        sql = Replace(Trim(sql), "'", "''")
        Return sql
    End Function

    Public Sub WriteLog(ByVal fname As String, ByVal ex As Exception)
    End Sub

    ''' <summary>
    ''' Tries identifier sources in order and keeps the first non-empty one. The order is: registry
    ''' SerialNumber for SCSI bus 0, then bus 1, then WMI Win32_PhysicalMedia, Win32_DiskDrive and
    ''' Win32_Processor ProcessorId, and finally the registry Identifier value.
    ''' </summary>
    Public Function diskSN() As String
        Dim sn As String
        Try
            Dim rk As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\Scsi\Scsi Port 0\Scsi Bus 0\Target Id 0\Logical Unit Id 0")
            ' A missing key makes OpenSubKey return Nothing, so GetValue throws and the catch
            ' moves on to the next source.
            sn = Trim(CStr(rk.GetValue("SerialNumber")))
        Catch
            Try
                Dim rk1 As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\Scsi\Scsi Port 0\Scsi Bus 1\Target Id 0\Logical Unit Id 0")
                sn = Trim(CStr(rk1.GetValue("SerialNumber")))
            Catch
                sn = ""
            End Try
        End Try
        If sn = "" Then
            Try
                Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
                For Each mo As ManagementObject In searcher.Get()
                    ' Only the first WMI instance is read. If its property is null, ToString
                    ' throws, sn stays "", and the next source is tried.
                    sn = mo("SerialNumber").ToString().Trim()
                    Exit For
                Next
            Catch
            End Try
        End If
        If sn = "" Then
            Try
                Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive")
                For Each mo As ManagementObject In searcher.Get()
                    sn = mo("SerialNumber").ToString().Trim()
                    Exit For
                Next
            Catch
            End Try
        End If
        If sn = "" Then
            Try
                Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_Processor")
                For Each mo As ManagementObject In searcher.Get()
                    sn = mo("ProcessorId").ToString().Trim()
                    Exit For
                Next
            Catch
            End Try
        End If
        If sn = "" Then
            Try
                Dim rk2 As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\Scsi\Scsi Port 0\Scsi Bus 0\Target Id 0\Logical Unit Id 0")
                sn = Trim(CStr(rk2.GetValue("Identifier")))
            Catch
                sn = ""
            End Try
        End If
        Return sn
    End Function

#Region "注册表"
    ''' <summary>
    ''' Reads a trimmed string from HKEY_LOCAL_MACHINE, or "" if the key or value is missing or the
    ''' read fails. getRegedit0 does the same under HKEY_CLASSES_ROOT.
    ''' </summary>
    Public Function getRegedit(ByVal regPath As String, ByVal regKey As String) As Object
        Dim ret As Object
        Try
            Dim rk As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(regPath)
            ret = Trim(CStr(rk.GetValue(regKey)))
        Catch ex As Exception
            ret = ""
        End Try
        Return ret
    End Function
    Public Function getRegedit0(ByVal regPath As String, ByVal regKey As String) As Object
        Dim ret As Object
        Try
            Dim rk As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey(regPath)
            ret = Trim(CStr(rk.GetValue(regKey)))
        Catch ex As Exception
            ret = ""
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Opens the key for writing or creates it, and returns False on any exception, such as lacking
    ''' rights to HKEY_LOCAL_MACHINE. regInit relies on that result.
    ''' </summary>
    Public Function setRegedit(ByVal regPath As String, ByVal regKey As String, ByVal regValue As Object, Optional ByVal regType As RegistryValueKind = RegistryValueKind.String) As Boolean
        Dim ret As Boolean
        Try
            Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey(regPath, True)
            If IsNothing(rk) Then rk = Registry.LocalMachine.CreateSubKey(regPath)
            rk.SetValue(regKey, regValue, regType)
            ret = True
        Catch ex As Exception
            ret = False
        End Try
        Return ret
    End Function
    Public Function setRegedit0(ByVal regPath As String, ByVal regKey As String, ByVal regValue As Object, Optional ByVal regType As RegistryValueKind = RegistryValueKind.String) As Boolean
        Dim ret As Boolean
        Try
            Dim rk As RegistryKey = Registry.ClassesRoot.OpenSubKey(regPath, True)
            If IsNothing(rk) Then rk = Registry.ClassesRoot.CreateSubKey(regPath)
            rk.SetValue(regKey, regValue, regType)
            ret = True
        Catch ex As Exception
            ret = False
        End Try
        Return ret
    End Function

    Public Const SOFTNAME As String = "lanvidex"
    Private Const ver As String = "v1.0"
    ''' <summary>
    ''' Every registration read and write in this module uses this path under HKEY_LOCAL_MACHINE.
    ''' </summary>
    Public rPath As String
    ''' <summary>
    ''' Base64 public key in the DER form that PublicKeyFactory.CreateKey parses; checkReg passes it
    ''' to DecryptPublicKeyJava.
    ''' </summary>
    Private Const pubKey As String = "MIGfMA0GCSqGSIb3DQEBAQUAA4GNADCBiQKBgQDbZl7pwuYCwg0Zb3X9YYNgdNaEr143Fgk46K/dpXLy72SGcuxy1Th1JfRAk2RhsECB42YkbeKyhsNMnbwdwrZ5deAl1wEjGxaQ13LBtHh0q7cpBuNvJ+kvcNUpp05HazwJLhL2EaGRZhmmiHUaG3tCZ5WT6RQhKIwzr4v5HWCe9QIDAQAB"
    ''' <summary>
    ''' Takes Base64 ciphertext, runs it through a bare RsaEngine with no padding scheme, and
    ''' decodes the whole recovered block as text in the given encoding.
    ''' </summary>
    Public Function DecryptPublicKeyJava(ByVal publicKeyJava As String, ByVal data As String, Optional ByVal encoding As String = "UTF-8") As String
        'Java对应的公钥为Base64.encode(key.getEncoded())
        Dim publicKey As RsaKeyParameters = DirectCast(PublicKeyFactory.CreateKey(Convert.FromBase64String(publicKeyJava)), RsaKeyParameters)
        Dim data2 As Byte() = Convert.FromBase64String(data)
        Dim engine As RsaEngine = New RsaEngine
        ' False selects the decrypt direction, which with a public key recovers data produced with
        ' the matching private key.
        engine.Init(False, publicKey)
        data2 = engine.ProcessBlock(data2, 0, data2.Length)
        Return System.Text.Encoding.GetEncoding(encoding).GetString(data2)
    End Function
    ''' <summary>
    ''' Converts a string containing hexadecimal digits into an equivalent array of bytes.
    ''' </summary>
    ''' <param name="str">The <see cref="String"/>, length must be a multiple of two</param>
    ''' <returns>The <see cref="Byte"/> equivalent</returns>
    Private Function HexStringToBytes(ByVal str As String) As Byte()
        ' Builds one byte from each pair of hex digits, case-insensitive, e.g. "0aFF" gives {&H0A,
        ' &HFF}. An odd length makes str(i + 1) go out of range.
        Dim bytes() As Byte = New Byte((str.Length >> 1) - 1) {}
        Dim i As Integer = 0, high As Integer, low As Integer
        While i < str.Length
            high = "0123456789ABCDEF".IndexOf(Char.ToUpperInvariant(str(i)))
            low = "0123456789ABCDEF".IndexOf(Char.ToUpperInvariant(str(i + 1)))
            If high = -1 OrElse low = -1 Then
                Throw New ArgumentException("The string contains an invalid digit", "s")
            End If

            bytes(i >> 1) = CByte((high << 4) Or low)
            i += 2
        End While
        Return bytes
    End Function
    ''' <summary>
    ''' Hashes the ASCII bytes of the input, so non-ASCII characters become "?" first. Code 16
    ''' returns bytes 4–11 as 16 lowercase hex characters; 32 or any other value returns all 16
    ''' bytes as 32 characters.
    ''' </summary>
    Public Function MD5(ByVal strSource As String, Optional ByVal Code As Int16 = 16) As String

        '创建一个ASCII编码格式的字节数组
        Dim Bytes() As Byte = New System.Text.ASCIIEncoding().GetBytes(strSource)

        '得到哈希后的字节数组
        Dim HashedDataBytes As Byte()
        HashedDataBytes = CType(CryptoConfig.CreateFromName("MD5"), HashAlgorithm).ComputeHash(Bytes)


        Dim StrTemp As String = ""

        Dim i As Integer

        Select Case Code
            '16位密文
            Case 16
                For i = 4 To 11
                    ' Hex drops the leading zero, so PadLeft restores it, e.g. byte 10 gives "A",
                    ' then "0A", then "0a".
                    StrTemp &= Hex(HashedDataBytes(i)).PadLeft(2, "0"c).ToLower()
                Next i
                Return StrTemp
            Case 32
                '32位密文
                For i = 0 To 15
                    StrTemp &= Hex(HashedDataBytes(i)).PadLeft(2, "0"c).ToLower()
                Next i
                Return StrTemp
            Case Else
                '默认情况
                For i = 0 To 15
                    StrTemp &= Hex(HashedDataBytes(i)).PadLeft(2, "0"c).ToLower()
                Next i
                Return StrTemp
        End Select


    End Function
    ''' <summary>
    ''' The order matters: cT and nT must hold dates before getNow parses nT with CDate, and
    ''' checkReg compares against both values.
    ''' </summary>
    Public Sub regInit()
        Dim cT As String
        Dim nT As String
        cT = getRegedit(rPath, "cT")
        If cT = "" Then
            ' cT is written only once, so it keeps the first run's time. A failed write here is
            ' treated as missing permission and triggers Application.Exit.
            If setRegedit(rPath, "cT", CStr(Now()), RegistryValueKind.String) = False Then
                MsgBox("系统权限不足，无法使用！")
                Application.Exit()
            End If
        End If
        nT = getRegedit(rPath, "nT")
        If nT = "" Then
            setRegedit(rPath, "nT", CStr(Now()), RegistryValueKind.String)
        End If
        getNow()
        Dim key As String = getRegedit(rPath, "key")
        If key = "" Then
            Exit Sub
        End If
        ' checkReg sets dqtime as a side effect when the key passes its checks.
        checkReg(key)
    End Sub
    '设置时间
    Private Sub setNow()
        ' Advances nT to the current time only when the clock is later, so nT always holds the
        ' latest time seen.
        Dim cNow As DateTime = Now
        Dim Dtime As String
        Dtime = getRegedit(rPath, "nT")
        If DateDiff("s", CDate(Dtime), cNow) > 0 Then
            setRegedit(rPath, "nT", CStr(Now()), RegistryValueKind.String)
        End If
    End Sub
    '获取时间:注册事件专用
    Private Function getNow() As DateTime
        ' After setNow, nT is behind the clock only if the clock has been set back. DateDiff in
        ' minutes is then negative, e.g. nT 10:30 with the clock at 10:20 gives -10, and End stops
        ' the process at once.
        setNow()
        Dim Dtime As String
        Dtime = getRegedit(rPath, "nT")
        If DateDiff("n", CDate(Dtime), Now) < 0 Then
            MsgBox("系统时间错误！")
            End
        End If
        Return CDate(Dtime)
    End Function
    ''' <summary>
    ''' Appends SOFTNAME and ver to the machine id and returns its 16-character MD5 form. It returns
    ''' "" when diskSN finds nothing.
    ''' </summary>
    Public Function getUid() As String
        Dim tmpUid As String = diskSN()
        If tmpUid = "" Then Return ""
        tmpUid += SOFTNAME & ver
        Return MD5(tmpUid)
    End Function
    '验证key
    Public Function checkReg(Optional ByVal key As String = "") As Boolean
        If key = "" Then
            key = getRegedit(rPath, "key")
        End If
        If Len(key) <> 188 Then
            MsgBox("密钥长度错误！")
            Exit Function
        End If
        Dim md5Key As String = Mid(key, 1, 16)
        key = Mid(key, 17, Len(key) - 16)

        Dim 结果 As String = DecryptPublicKeyJava(pubKey, key)
        If Len(结果) > 28 Then
            结果 = Mid(结果, 1, 28)
        End If
        ' The first 28 decrypted characters must hash to the key's first 16 characters.
        If Len(结果) <> 28 Or md5Key <> MD5(结果) Then
            MsgBox("密钥错误")
            Exit Function
        End If
        ' Payload layout: characters 1–8 are the start date as yyyyMMdd, 9–24 the machine id,
        ' 25–27 the period count, and 28 the DateAdd unit letter; "y" is widened to "yyyy".
        Dim 开始时间 As String = Mid(结果, 1, 4) & "-" & Mid(结果, 5, 2) & "-" & Mid(结果, 7, 2) & " 00:00:00"
        Dim 有效期数 As String = Mid(结果, 9, 16)
        Dim 有效期限制 As String = Mid(结果, 25, 3)
        Dim 有效期类型 As String = Mid(结果, 28, 1)
        If 有效期类型 = "y" Then 有效期类型 = "yyyy"
        Dim 时间 As String = getRegedit(rPath, "cT")
        Dim nT As String = getRegedit(rPath, "nT")
        ' Fails if the first run (cT) is more than one day after the start date, or if the
        ' latest-seen time (nT) is before it.
        If DateDiff("d", 开始时间, 时间) > 1 Or DateDiff("s", 开始时间, nT) < 0 Then
            MsgBox("系统时间错误，注册失败！")
            Exit Function
        End If
        ' The 16-character id must equal this machine's getUid, which ties the key to one machine.
        If 有效期数 <> getUid() Then
            MsgBox("密钥信息错误！")
            Exit Function
        End If
        '这里只记录结束时间
        dqtime = DateAdd(有效期类型, CInt(有效期限制), 开始时间) & " 00:00:00"
        '时间是否过期
        If DateDiff("s", dqtime, getNow()) > 0 Then
            MsgBox("软件使用权限已到期！")
            Exit Function
        End If
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Makes a synchronous GET and returns the whole body. Errors from GetResponse, including
    ''' non-success statuses raised as WebException, go to the caller.
    ''' </summary>
    Public Function httpRequest(ByVal url As String) As String
        Dim request As HttpWebRequest = WebRequest.Create(url)
        Dim response As HttpWebResponse = request.GetResponse()
        Dim sr As StreamReader = New StreamReader(response.GetResponseStream())
        Try
            Return sr.ReadToEnd()
        Finally
            sr.Close()
            response.Close()
        End Try
    End Function
    ''' <summary>
    ''' Treats the path as a file path and creates each missing parent folder, split on "\". Example
    ''' "C:\a\b\c.txt" creates "C:\", "C:\a\" and "C:\a\b\"; nothing happens if the file already
    ''' exists.
    ''' </summary>
    Public Sub CreateDirtory(ByVal path As String)
        If (File.Exists(path) = False) Then
            Dim arr As String() = path.Split(New Char() {"\"c})
            Dim d As String = String.Empty
            For i As Integer = 0 To arr.Length - 2
                d += arr(i).Trim & "\"
                If (Directory.Exists(d) = False) Then
                    Directory.CreateDirectory(d)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Empties subfolders depth-first and deletes files, then removes the folder itself. Any
    ''' failure is shown in a message box, not rethrown.
    ''' </summary>
    Public Sub DeleteDir(ByVal aimPath As String)
        Try
            If System.IO.Directory.Exists(aimPath) = False Then
                Return
            End If
            Dim fileList As String() = System.IO.Directory.GetFileSystemEntries(aimPath)
            '遍历所有的文件和目录
            Dim file As String
            For Each file In fileList

                '判断是否为文件夹
                If System.IO.Directory.Exists(file) Then
                    DeleteDir(file)

                    '否则直接删除文件
                Else
                    System.IO.File.Delete(file)
                End If
            Next
            System.IO.Directory.Delete(aimPath, True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Deletes lanvidex.exe from the startup folder if present; failures such as the file being in
    ''' use are ignored.
    ''' </summary>
    Public Sub AppUpdated()
        Dim file As String = Application.StartupPath + "\lanvidex.exe"
        If (System.IO.File.Exists(file) = True) Then
            Try
                System.IO.File.Delete(file)
            Catch ex As Exception

            End Try
        End If
    End Sub
End Module
