' Stands in for Microsoft SQL Server for the ReworkFix station on machines where SQL Server cannot
' be had. It speaks the part of TDS that Mono's SqlClient uses and runs every statement on a SQLite
' store. It keeps one store, so the database part of a name (SOLVOZO., EVANET.) is dropped, and the
' verdicts that the station writes into EVANET.DBO.SLS_OBJECTIFICATION are the rows it reads back
' from SOLVOZO.
' Usage: SqlServer.exe [port (1433)] [store file (ReworkFix.db beside the exe)]
Module Program
    ReadOnly Coll As Byte() = {9, 4, &HD0, 0, &H34}
    Dim Db As DbConnection

    Sub Main(args As String())
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Dim port = If(args.Length > 0, CInt(args(0)), 1433)
        Dim store = If(args.Length > 1, args(1), Path.Combine(dir, "ReworkFix.db"))
        Dim fresh = Not File.Exists(store)
        Db = Activator.CreateInstance(Type.GetType("Mono.Data.Sqlite.SqliteConnection, Mono.Data.Sqlite, Version=4.0.0.0, Culture=neutral, PublicKeyToken=0738eb9f132ed756", True))
        Db.ConnectionString = "Data Source=" & store
        Db.Open()
        If fresh Then
            Using c = Db.CreateCommand()
                c.CommandText = Translate(File.ReadAllText(Path.Combine(dir, "Schema.sql")))
                c.ExecuteNonQuery()
            End Using
        End If
        ' It listens on the loopback address only, so unlike SQL Server it accepts no connections
        ' from other machines.
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Do
            Dim c = l.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(c)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    ' The few T-SQL forms the station uses that SQLite reads otherwise.
    Function Translate(q As String) As String
        ' Only these four rewrites are made, so any other T-SQL that SQLite reads differently
        ' reaches it unchanged. TOP is rewritten only when the whole statement begins with SELECT
        ' TOP.
        q = Regex.Replace(q, "(?<![\w\]])(\[?\w+\]?\.)?\[?dbo\]?\.", "", RegexOptions.IgnoreCase)
        q = Regex.Replace(q, "\bLEFT\s*\(([^(),]+),\s*(\d+)\s*\)", "substr($1, 1, $2)", RegexOptions.IgnoreCase)
        q = Regex.Replace(q, "\s*\bIDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "", RegexOptions.IgnoreCase)
        Return Regex.Replace(q, "^(\s*SELECT\s+)TOP\s*\(?\s*(\d+)\s*\)?\s+([\s\S]*?)[\s;]*$", "$1$3 LIMIT $2", RegexOptions.IgnoreCase)
    End Function

    Sub Serve(c As TcpClient)
        Dim s = c.GetStream(), size = 4096, h(7) As Byte
        Try
            Do
                Dim m As New MemoryStream
                Do
                    Fill(s, h)
                    Dim b(h(2) * 256 + h(3) - 9) As Byte
                    Fill(s, b)
                    m.Write(b, 0, b.Length)
                Loop Until (h(1) And 1) = 1
                Dim d = m.ToArray(), o As New MemoryStream, w As New BinaryWriter(o)
                Select Case h(0)
                    Case &H12
                        w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 11, 0, 0, 0, 0, 0, 2})
                    Case &H10
                        size = BitConverter.ToInt32(d, 8)
                        ' Any login is accepted without checking the user or password, unlike SQL
                        ' Server. The requested database name is echoed back, but every name
                        ' shares the one store.
                        Dim name = Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, 68), 2 * BitConverter.ToUInt16(d, 70))
                        Env(w, 1, If(name = "", "master", name), "master")
                        Env(w, 4, CStr(size), CStr(size))
                        w.Write(New Byte() {&HE3, 8, 0, 7, 5})
                        w.Write(Coll)
                        w.Write(CByte(0))
                        Dim pn = Encoding.Unicode.GetBytes("Microsoft SQL Server")
                        w.Write(CByte(&HAD))
                        w.Write(CUShort(10 + pn.Length))
                        w.Write(New Byte() {1, &H74, 0, 0, 4, pn.Length \ 2})
                        w.Write(pn)
                        w.Write(New Byte() {11, 0, 0, 0})
                        Done(w, &HFD, 0, 0)
                    Case 6
                        Done(w, &HFD, &H20, 0)
                    Case Else
                        Exec(h(0), d, w)
                End Select
                Dim r = o.ToArray(), p = 0, id = 1, a As New MemoryStream
                Do
                    Dim n = Math.Min(size - 8, r.Length - p)
                    a.Write(New Byte() {4, If(p + n = r.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id And 255, 0}, 0, 8)
                    a.Write(r, p, n)
                    p += n
                    id += 1
                Loop While p < r.Length
                a.WriteTo(s)
            Loop
        Catch
        Finally
            c.Close()
        End Try
    End Sub

    Sub Fill(s As Stream, b As Byte())
        Dim p = 0
        While p < b.Length
            Dim n = s.Read(b, p, b.Length - p)
            If n = 0 Then Throw New EndOfStreamException()
            p += n
        End While
    End Sub

    ' A SQL batch (1) or an RPC to sp_executesql (3), both behind ALL_HEADERS.
    Sub Exec(t As Byte, d As Byte(), w As BinaryWriter)
        Dim rpc = t = 3, p = BitConverter.ToInt32(d, 0), sql As String = Nothing
        ' One lock over the store runs statements from all connections one at a time, where SQL
        ' Server runs them concurrently.
        SyncLock Db
            Try
                Using cmd = Db.CreateCommand()
                    If t = 1 Then
                        sql = Encoding.Unicode.GetString(d, p, d.Length - p)
                    ElseIf Not rpc OrElse BitConverter.ToInt32(d, p) <> &HAFFFF Then
                        Throw New NotSupportedException("only SQL batches and sp_executesql are supported")
                    End If
                    p += 6
                    Dim i = 0
                    While rpc AndAlso p < d.Length
                        Dim name = Encoding.Unicode.GetString(d, p + 1, 2 * d(p))
                        p += 2 + 2 * d(p)
                        Dim v = Value(d, p), dt As DateTime
                        If i = 0 Then
                            sql = v
                        ElseIf i > 1 Then
                            ' Date text is read month first, as SQL Server reads it under its default language.
                            Dim f = CultureInfo.InvariantCulture.DateTimeFormat
                            ' Any string parameter of this shape becomes a date, even one bound
                            ' for a text column, while SQL Server keeps it as text until it meets
                            ' a date column.
                            If TypeOf v Is String AndAlso DateTime.TryParseExact(CStr(v), f.ShortDatePattern & " " & f.LongTimePattern, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then v = dt
                            Dim q = cmd.CreateParameter()
                            q.ParameterName = name
                            q.Value = If(v, DBNull.Value)
                            cmd.Parameters.Add(q)
                        End If
                        i += 1
                    End While
                    cmd.CommandText = Translate(sql)
                    Using r = cmd.ExecuteReader()
                        Dim n = r.FieldCount, rows = 0L, k(Math.Max(n, 1) - 1) As Integer
                        If n > 0 Then
                            w.Write(CByte(&H81))
                            w.Write(CUShort(n))
                            For i = 0 To n - 1
                                w.Write(0)
                                ' Nullable, updatability unknown: as SQL Server describes a plain SELECT, so loaded columns stay writable.
                                w.Write(CUShort(9))
                                Select Case Type.GetTypeCode(r.GetFieldType(i))
                                    Case TypeCode.Int64 : k(i) = 8
                                    Case TypeCode.Boolean To TypeCode.Int32 : k(i) = 4
                                    Case TypeCode.Single To TypeCode.Decimal : k(i) = &H6D
                                    Case TypeCode.DateTime : k(i) = &H6F
                                    Case Else : k(i) = &HE7
                                End Select
                                If k(i) = &HE7 Then
                                    w.Write(CByte(&HE7))
                                    w.Write(CUShort(8000))
                                    w.Write(Coll)
                                Else
                                    w.Write(CByte(If(k(i) > 8, k(i), &H26)))
                                    w.Write(CByte(If(k(i) = 4, 4, 8)))
                                End If
                                BV(w, Left(r.GetName(i), 128))
                            Next
                        End If
                        While n > 0 AndAlso r.Read()
                            w.Write(CByte(&HD1))
                            For i = 0 To n - 1
                                Dim v = r.GetValue(i)
                                If IsDBNull(v) Then
                                    If k(i) = &HE7 Then w.Write(&HFFFFUS) Else w.Write(CByte(0))
                                ElseIf k(i) = &HE7 Then
                                    ' Text longer than 4000 characters is cut here. Every column
                                    ' that is not integer, floating, decimal or date is described
                                    ' as the same text type rather than its declared type.
                                    Dim b = Encoding.Unicode.GetBytes(Left(Convert.ToString(v, CultureInfo.InvariantCulture), 4000))
                                    w.Write(CUShort(b.Length))
                                    w.Write(b)
                                Else
                                    w.Write(CByte(If(k(i) = 4, 4, 8)))
                                    If k(i) = 4 Then
                                        w.Write(Convert.ToInt32(v))
                                    ElseIf k(i) = 8 Then
                                        w.Write(Convert.ToInt64(v))
                                    ElseIf k(i) = &H6D Then
                                        w.Write(Convert.ToDouble(v))
                                    Else
                                        Dim x As DateTime = v, tk = CInt(Math.Floor(x.TimeOfDay.Ticks / 10000 * 0.3 + 0.5))
                                        w.Write((x.Date - New DateTime(1900, 1, 1)).Days + tk \ 25920000)
                                        w.Write(tk Mod 25920000)
                                    End If
                                End If
                            Next
                            rows += 1
                        End While
                        r.Close()
                        Dim st = If(n > 0 OrElse Regex.IsMatch(sql, "^\s*(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase), &H10, 0)
                        If n = 0 Then rows = If(st = 0, 0, r.RecordsAffected)
                        If rpc Then
                            Done(w, &HFF, st + 1, rows)
                            w.Write(CByte(&H79))
                            w.Write(0)
                            Done(w, &HFE, 0, 0)
                        Else
                            Done(w, &HFD, st, rows)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' Rows already written are discarded. Every failure is reported under the single
                ' error number 50000 with the SQLite message, not with SQL Server's own number and
                ' text.
                w.BaseStream.SetLength(0)
                Dim m = ex.Message
                w.Write(CByte(&HAA))
                w.Write(CUShort(14 + 2 * m.Length))
                w.Write(50000)
                w.Write(New Byte() {1, 16})
                w.Write(CUShort(m.Length))
                w.Write(Encoding.Unicode.GetBytes(m))
                w.Write(New Byte() {0, 0})
                w.Write(1)
                Done(w, If(rpc, &HFE, &HFD), 2, 0)
            End Try
        End SyncLock
    End Sub

    ' One RPC parameter value at p (its TYPE_INFO first); p is left after it.
    Function Value(d As Byte(), ByRef p As Integer) As Object
        Dim t = d(p), n As Integer
        If t = &HE7 AndAlso BitConverter.ToUInt16(d, p + 1) <> &HFFFF Then
            n = BitConverter.ToUInt16(d, p + 8)
            p += 10
            If n = &HFFFF Then Return Nothing
            p += n
            Return Encoding.Unicode.GetString(d, p - n, n)
        ElseIf t = &H26 OrElse (t = &H6F AndAlso d(p + 1) = 8) Then
            n = d(p + 2)
            p += 3 + n
            Dim q = p - n
            If n = 0 Then Return Nothing
            If t = &H6F Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, q)).AddTicks(CLng(Math.Floor(BitConverter.ToUInt32(d, q + 4) / 0.3 + 0.5)) * 10000)
            If n = 1 Then Return d(q)
            If n = 2 Then Return BitConverter.ToInt16(d, q)
            If n = 4 Then Return BitConverter.ToInt32(d, q)
            Return BitConverter.ToInt64(d, q)
        End If
        Throw New NotSupportedException("parameter type 0x" & t.ToString("X2") & " is not supported")
    End Function

    Sub Done(w As BinaryWriter, t As Byte, status As Integer, rows As Long)
        w.Write(t)
        w.Write(CUShort(status))
        w.Write(CUShort(0))
        w.Write(rows)
    End Sub

    Sub Env(w As BinaryWriter, t As Byte, a As String, b As String)
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + 2 * (a.Length + b.Length)))
        w.Write(t)
        BV(w, a)
        BV(w, b)
    End Sub

    Sub BV(w As BinaryWriter, s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub
End Module
