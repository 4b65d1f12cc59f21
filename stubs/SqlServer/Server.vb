' Stand-in for Microsoft SQL Server, which can't be had here: a TDS 7.4 server on loopback that
' speaks as much of the protocol as Mono's SqlClient uses (prelogin without encryption, any SQL
' login, SQL batches, sp_executesql with typed parameters, result sets, row counts, errors) and
' hands each statement to SQLite in one database file. Of T-SQL it translates only what this
' project's statements use: [bracketed] names (SQLite takes them), STR(number) and + between strings.
' Usage: SqlServer.exe [port (1433)] [database file (melvero.db)]; a new file is made from Schema.sql.
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

Public Module Server
    Private ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
    Private m_db As SqliteConnection
    Private ReadOnly m_lock As New Object

    Sub Main(ByVal args() As String)
        Dim l As TcpListener = Start(If(args.Length > 0, CInt(args(0)), 1433), If(args.Length > 1, args(1), "melvero.db"))
        Console.WriteLine("SQL Server stand-in listening on " & l.LocalEndpoint.ToString())
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Opens the database (made from Schema.sql when new) and serves TDS on loopback; port 0 takes a free one.</summary>
    Public Function Start(ByVal nPort As Integer, ByVal sDbFile As String) As TcpListener
        Dim bNew As Boolean = Not File.Exists(sDbFile)
        SqliteFunction.RegisterFunction(GetType(StrFunction))
        m_db = New SqliteConnection("Data Source=" & sDbFile)
        m_db.Open()
        If bNew Then
            Dim sSchema As String = Path.Combine(Path.GetDirectoryName(GetType(Server).Assembly.Location), "Schema.sql")
            Using cmd As New SqliteCommand(File.ReadAllText(sSchema), m_db)
                cmd.ExecuteNonQuery()
            End Using
        End If
        Dim l As New TcpListener(IPAddress.Loopback, nPort)
        l.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim c As TcpClient = l.AcceptTcpClient()
                                    Dim tc As New Thread(Sub() Serve(c)) With {.IsBackground = True}
                                    tc.Start()
                                Loop
                            End Sub) With {.IsBackground = True}
        t.Start()
        Return l
    End Function

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s As NetworkStream = client.GetStream()
            Try
                Do
                    Dim nType As Integer
                    Dim m() As Byte = ReadMessage(s, nType)
                    If m Is Nothing Then Exit Do
                    Select Case nType
                        Case &H12 ' PRELOGIN: version, encryption not supported
                            Send(s, New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 11, 0, 0, 0, 0, 0, 2})
                        Case &H10 ' LOGIN7: any login is taken
                            Send(s, LoginReply())
                        Case &H1 ' SQL batch
                            Dim nHeaders As Integer = BitConverter.ToInt32(m, 0)
                            Send(s, Execute(Encoding.Unicode.GetString(m, nHeaders, m.Length - nHeaders), Nothing))
                        Case &H3 ' RPC
                            Send(s, Rpc(m))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ''' <summary>One request, its packets joined; Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByVal s As Stream, ByRef nType As Integer) As Byte()
        Dim m As New MemoryStream
        Do
            Dim h() As Byte = ReadExactly(s, 8)
            If h Is Nothing Then Return Nothing
            nType = h(0)
            Dim b() As Byte = ReadExactly(s, h(2) * 256 + h(3) - 8)
            If b Is Nothing Then Return Nothing
            m.Write(b, 0, b.Length)
            If (h(1) And 1) = 1 Then Return m.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal s As Stream, ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim nRead As Integer = 0
        While nRead < n
            Dim k As Integer = s.Read(b, nRead, n - nRead)
            If k = 0 Then Return Nothing
            nRead += k
        End While
        Return b
    End Function

    ''' <summary>A reply, split into packets of at most 4096 bytes.</summary>
    Private Sub Send(ByVal s As Stream, ByVal data() As Byte)
        Dim nPos As Integer = 0
        Dim nId As Integer = 1
        Do
            Dim n As Integer = Math.Min(4088, data.Length - nPos)
            Dim bLast As Boolean = nPos + n = data.Length
            Dim p(n + 7) As Byte
            p(0) = 4 : p(1) = If(bLast, 1, 0) : p(2) = (n + 8) >> 8 : p(3) = (n + 8) And &HFF : p(6) = nId And &HFF
            Array.Copy(data, nPos, p, 8, n)
            s.Write(p, 0, p.Length)
            nPos += n : nId += 1
            If bLast Then Exit Do
        Loop
    End Sub

    Private Sub BVarChar(ByVal w As BinaryWriter, ByVal s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub Done(ByVal w As BinaryWriter, ByVal nStatus As Short, ByVal nCount As Long)
        w.Write(CByte(&HFD)) : w.Write(nStatus) : w.Write(CShort(0)) : w.Write(nCount)
    End Sub

    Private Function LoginReply() As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(New Byte() {&HE3, 8, 0, 7, 5}) : w.Write(Collation) : w.Write(CByte(0))
        Const sName As String = "SqlServer stand-in"
        w.Write(CByte(&HAD)) : w.Write(CShort(10 + sName.Length * 2))
        w.Write(New Byte() {1, &H74, 0, 0, 4})
        BVarChar(w, sName)
        w.Write(New Byte() {11, 0, 0, 0})
        Done(w, 0, 0)
        Return ms.ToArray()
    End Function

    ''' <summary>sp_executesql: the statement, then its named parameters.</summary>
    Private Function Rpc(ByVal m() As Byte) As Byte()
        Dim r As New BinaryReader(New MemoryStream(m))
        r.ReadBytes(r.ReadInt32() - 4)
        Dim sSql As String = Nothing
        Dim ps As New List(Of SqliteParameter)
        Try
            If r.ReadUInt16() <> &HFFFF OrElse r.ReadUInt16() <> 10 Then Throw New NotSupportedException("Only sp_executesql is served.")
            r.ReadUInt16()
            Dim nUnnamed As Integer = 0
            While r.BaseStream.Position < r.BaseStream.Length
                Dim sName As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                r.ReadByte()
                Dim v As Object = ReadValue(r)
                If sName <> "" Then
                    ps.Add(New SqliteParameter(sName, v))
                ElseIf nUnnamed = 0 Then
                    sSql = CStr(v) : nUnnamed = 1
                End If
            End While
        Catch ex As Exception
            Return Failure(ex.Message)
        End Try
        Return Execute(sSql, ps)
    End Function

    ''' <summary>A parameter's type info and value, for the types that SqlClient sends.</summary>
    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Dim t As Byte = r.ReadByte()
        Select Case t
            Case &HE7, &HEF, &HA7, &HAF ' nvarchar, nchar, varchar, char
                Dim nMax As Integer = r.ReadUInt16()
                r.ReadBytes(5)
                Dim b() As Byte
                If nMax = &HFFFF Then ' PLP chunks
                    If r.ReadUInt64() = ULong.MaxValue Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Dim nChunk As Integer = r.ReadInt32()
                    While nChunk > 0
                        ms.Write(r.ReadBytes(nChunk), 0, nChunk)
                        nChunk = r.ReadInt32()
                    End While
                    b = ms.ToArray()
                Else
                    Dim n As Integer = r.ReadUInt16()
                    If n = &HFFFF Then Return DBNull.Value
                    b = r.ReadBytes(n)
                End If
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Encoding.Default.GetString(b))
            Case &H26, &H68, &H6D, &H6F ' intn, bitn, floatn, datetimen
                r.ReadByte()
                Dim n As Integer = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26 : Return If(n = 1, r.ReadByte(), If(n = 2, r.ReadInt16(), If(n = 4, CLng(r.ReadInt32()), r.ReadInt64())))
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(n = 4, r.ReadSingle(), r.ReadDouble())
                    Case Else
                        If n = 4 Then Return #1/1/1900#.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                        Return #1/1/1900#.AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() / 0.3))
                End Select
        End Select
        Throw New NotSupportedException("TDS type 0x" & Hex(t) & " is not served.")
    End Function

    ''' <summary>+ between strings (outside string literals) is concatenation.</summary>
    Private Function Translate(ByVal sSql As String) As String
        ' Every + outside quoted text becomes ||, so numbers joined by + are concatenated too: 1 +
        ' 2 gives the text 12 here, where SQL Server adds them to 3.
        Dim parts() As String = sSql.Split("'"c)
        For i As Integer = 0 To parts.Length - 1 Step 2
            parts(i) = parts(i).Replace("+", "||")
        Next
        Return String.Join("'", parts)
    End Function

    Private Function Execute(ByVal sSql As String, ByVal ps As List(Of SqliteParameter)) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        ' One SQLite connection serves every client, and this lock runs one statement at a time
        ' across all of them, whereas SQL Server runs each session's statements side by side.
        SyncLock m_lock
            Try
                Using cmd As New SqliteCommand(Translate(sSql), m_db)
                    If ps IsNot Nothing Then cmd.Parameters.AddRange(ps.ToArray())
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        Do
                            If r.FieldCount > 0 Then WriteResult(w, r)
                        Loop While r.NextResult()
                        Done(w, &H10, Math.Max(0, r.RecordsAffected))
                    End Using
                End Using
            Catch ex As Exception
                Return Failure(ex.Message)
            End Try
        End SyncLock
        Return ms.ToArray()
    End Function

    ''' <summary>An ERROR token (class 16, which SqlClient raises as SqlException) and DONE.</summary>
    Private Function Failure(ByVal sMessage As String) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        Const sServer As String = "SqlServer"
        w.Write(CByte(&HAA)) : w.Write(CShort(15 + sMessage.Length * 2 + sServer.Length * 2))
        ' Every failure carries error number 50000 and state 1, whatever went wrong, so code that
        ' tells errors apart by SqlException.Number sees them all alike, whereas SQL Server gives
        ' each kind of error its own number.
        w.Write(50000) : w.Write(CByte(1)) : w.Write(CByte(16))
        w.Write(CShort(sMessage.Length)) : w.Write(Encoding.Unicode.GetBytes(sMessage))
        BVarChar(w, sServer) : BVarChar(w, "") : w.Write(0)
        Done(w, 2, 0)
        Return ms.ToArray()
    End Function

    ''' <summary>COLMETADATA with int, bit, datetime or nvarchar columns, the rows, and DONE.</summary>
    Private Sub WriteResult(ByVal w As BinaryWriter, ByVal r As SqliteDataReader)
        Dim rows As New List(Of Object())
        While r.Read()
            Dim v(r.FieldCount - 1) As Object
            r.GetValues(v)
            rows.Add(v)
        End While
        Dim types(r.FieldCount - 1) As Byte
        w.Write(CByte(&H81)) : w.Write(CShort(r.FieldCount))
        For i As Integer = 0 To r.FieldCount - 1
            Dim sType As String = r.GetDataTypeName(i).ToUpperInvariant()
            If sType = "" AndAlso rows.Count > 0 Then sType = rows(0)(i).GetType().Name.ToUpperInvariant()
            ' The type comes from SQLite's declared type name, or from the first row's .NET type
            ' when there is none. Names with INT go out as a 4-byte int (BIGINT too), BIT or
            ' BOOLEAN as bit, and DATE or TIME as datetime. Everything else goes out as nvarchar
            ' text, including REAL and an untyped column of an empty result, where SQL Server
            ' would send each column's own type.
            types(i) = If(sType.Contains("INT"), &H26, If(sType.Contains("BIT") OrElse sType = "BOOLEAN", &H68, If(sType.Contains("DATE") OrElse sType.Contains("TIME"), &H6F, &HE7)))
            w.Write(0) : w.Write(CShort(1)) : w.Write(types(i))
            Select Case types(i)
                Case &H26 : w.Write(CByte(4))
                Case &H68 : w.Write(CByte(1))
                Case &H6F : w.Write(CByte(8))
                Case Else : w.Write(CShort(8000)) : w.Write(Collation)
            End Select
            BVarChar(w, r.GetName(i))
        Next
        For Each v() As Object In rows
            w.Write(CByte(&HD1))
            For i As Integer = 0 To v.Length - 1
                Dim bNull As Boolean = v(i) Is Nothing OrElse IsDBNull(v(i))
                Select Case types(i)
                    Case &H26
                        w.Write(CByte(If(bNull, 0, 4)))
                        If Not bNull Then w.Write(Convert.ToInt32(v(i)))
                    Case &H68
                        w.Write(CByte(If(bNull, 0, 1)))
                        If Not bNull Then w.Write(CByte(If(Convert.ToInt64(v(i)) <> 0, 1, 0)))
                    Case &H6F
                        w.Write(CByte(If(bNull, 0, 8)))
                        If Not bNull Then
                            Dim d As DateTime = Convert.ToDateTime(v(i))
                            w.Write(CInt((d.Date - #1/1/1900#).TotalDays)) : w.Write(CUInt((d - d.Date).TotalMilliseconds * 0.3))
                        End If
                    Case Else
                        If bNull Then
                            w.Write(UShort.MaxValue)
                        Else
                            Dim b() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(v(i), CultureInfo.InvariantCulture))
                            w.Write(CUShort(b.Length)) : w.Write(b)
                        End If
                End Select
            Next
        Next
        Done(w, &H11, rows.Count)
    End Sub
End Module

''' <summary>T-SQL's STR(number): rounded to a whole number, right-aligned in 10 characters.</summary>
<SqliteFunction(Name:="STR", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class StrFunction
    Inherits SqliteFunction
    ''' <summary>
    ''' Only the one-argument form is registered, whereas T-SQL's STR also takes a length and a
    ''' number of decimals; calls with those are not served here.
    ''' </summary>
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If IsDBNull(args(0)) Then Return DBNull.Value
        Dim s As String = Math.Round(Convert.ToDouble(args(0)), MidpointRounding.AwayFromZero).ToString("0", CultureInfo.InvariantCulture)
        Return If(s.Length > 10, New String("*"c, 10), s.PadLeft(10))
    End Function
End Class
