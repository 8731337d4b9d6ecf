' Stand-in for Microsoft SQL Server: a small TDS server that runs each statement for real on a
' SQLite file. Usage: SqlServer <port> <sqlite file>. It listens on 127.0.0.1 and accepts any
' login. The one T-SQL form rewritten is string concatenation: "+" outside quotes becomes "||".
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Module Program

    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ConnectionString As String

    Sub Main(args As String())
        ConnectionString = New SqliteConnectionStringBuilder With {.DataSource = args(1)}.ToString()
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using stream As NetworkStream = client.GetStream(), db As New SqliteConnection(ConnectionString)
            db.Open()
            Try
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 : Send(stream, PreloginReply())
                        Case &H10 : Send(stream, LoginReply())
                        Case &H1
                            Dim skip As Integer = BitConverter.ToInt32(message, 0)
                            Send(stream, Execute(db, Encoding.Unicode.GetString(message, skip, message.Length - skip), Nothing))
                        Case &H3 : Send(stream, ExecuteRpc(db, message))
                    End Select
                Loop
            Catch ex As IOException
            End Try
        End Using
        client.Close()
    End Sub

    ' Joins the packets of one request; Nothing when the client has gone.
    Private Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            If stream.ReadAtLeast(header, 8, False) < 8 Then Return Nothing
            type = header(0)
            Dim body((header(2) * 256 + header(3)) - 9) As Byte
            stream.ReadExactly(body)
            message.Write(body)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    ' Sends a reply as tabular-result packets of at most 4096 bytes.
    Private Sub Send(stream As Stream, payload As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(4088, payload.Length - offset)
            Dim last As Boolean = offset + size = payload.Length
            Dim total As Integer = size + 8
            stream.Write({&H4, CByte(If(last, 1, 0)), CByte(total \ 256), CByte(total Mod 256), 0, 0, packetId, 0})
            stream.Write(payload, offset, size)
            offset += size
            packetId = CByte((packetId + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

    Private Function PreloginReply() As Byte()
        ' VERSION, ENCRYPTION (0x02: not supported), INSTOPT, THREADID (empty), MARS, terminator.
        Return {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                &HF, 0, &H7, &HD0, 0, 0, 2, 0, 0}
    End Function

    Private Function LoginReply() As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        w.Write(CByte(&HE3)) : w.Write(CUShort(8)) : w.Write(CByte(7)) : w.Write(CByte(5)) : w.Write(Collation) : w.Write(CByte(0))
        Dim program As Byte() = Encoding.Unicode.GetBytes("SQL Server stand-in")
        w.Write(CByte(&HAD)) : w.Write(CUShort(10 + program.Length)) : w.Write(CByte(1)) : w.Write(New Byte() {&H74, 0, 0, 4})
        w.Write(CByte(program.Length \ 2)) : w.Write(program) : w.Write(New Byte() {&HC, 0, 7, &HD0})
        Done(w, 0, 0, 0)
        Return ms.ToArray()
    End Function

    ' sp_executesql: @stmt, @params, then the named parameters.
    Private Function ExecuteRpc(db As SqliteConnection, message As Byte()) As Byte()
        Dim r As New BinaryReader(New MemoryStream(message))
        r.ReadBytes(r.ReadInt32() - 4)
        Dim nameLength As UShort = r.ReadUInt16()
        r.ReadBytes(If(nameLength = &HFFFF, 2, nameLength * 2))
        r.ReadUInt16()
        Dim values As New List(Of Object)
        Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim value As Object = ReadValue(r)
            If name = "" Then values.Add(value) Else parameters(name) = value
        End While
        Return Execute(db, values(0).ToString(), parameters)
    End Function

    Private Function ReadValue(r As BinaryReader) As Object
        Dim type As Byte = r.ReadByte()
        Select Case type
            Case &H26, &H68, &H6D ' INTN, BITN, FLTN
                r.ReadByte()
                Dim data As Byte() = r.ReadBytes(r.ReadByte())
                If data.Length = 0 Then Return DBNull.Value
                If type = &H68 Then Return CLng(data(0))
                If type = &H6D Then Return If(data.Length = 4, BitConverter.ToSingle(data, 0), BitConverter.ToDouble(data, 0))
                Select Case data.Length
                    Case 1 : Return CLng(data(0))
                    Case 2 : Return CLng(BitConverter.ToInt16(data, 0))
                    Case 4 : Return CLng(BitConverter.ToInt32(data, 0))
                    Case Else : Return BitConverter.ToInt64(data, 0)
                End Select
            Case &HE7, &HEF ' NVARCHAR, NCHAR
                Dim maxLength As UShort = r.ReadUInt16()
                r.ReadBytes(5)
                If maxLength <> &HFFFF Then
                    Dim length As UShort = r.ReadUInt16()
                    Return If(length = &HFFFF, DBNull.Value, Encoding.Unicode.GetString(r.ReadBytes(length)))
                End If
                If r.ReadUInt64() = UInt64.MaxValue Then Return DBNull.Value
                Dim text As New MemoryStream
                Do
                    Dim chunk As Integer = r.ReadInt32()
                    If chunk = 0 Then Exit Do
                    text.Write(r.ReadBytes(chunk))
                Loop
                Return Encoding.Unicode.GetString(text.ToArray())
            Case Else
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
        End Select
    End Function

    ' Splits a batch into statements at ";" and turns "+" into "||", both outside quotes.
    Private Function Statements(sql As String) As List(Of String)
        Dim list As New List(Of String)
        Dim current As New StringBuilder
        Dim quoted As Boolean = False
        For Each c As Char In sql
            If c = "'"c Then quoted = Not quoted
            If Not quoted AndAlso c = ";"c Then
                list.Add(current.ToString())
                current.Clear()
            ElseIf Not quoted AndAlso c = "+"c Then
                current.Append("||")
            Else
                current.Append(c)
            End If
        Next
        list.Add(current.ToString())
        Return list.FindAll(Function(s) s.Trim() <> "")
    End Function

    Private Function Execute(db As SqliteConnection, sql As String, parameters As Dictionary(Of String, Object)) As Byte()
        Dim ms As New MemoryStream
        Dim w As New BinaryWriter(ms)
        Dim batch As List(Of String) = Statements(sql)
        If batch.Count = 0 Then Done(w, 0, 0, 0)
        For i As Integer = 0 To batch.Count - 1
            Dim more As UShort = If(i < batch.Count - 1, 1US, 0US)
            Try
                Using cmd As SqliteCommand = db.CreateCommand()
                    cmd.CommandText = batch(i)
                    For Each m As Match In Regex.Matches(batch(i), "@\w+")
                        If parameters IsNot Nothing AndAlso parameters.ContainsKey(m.Value) AndAlso Not cmd.Parameters.Contains(m.Value) Then
                            cmd.Parameters.AddWithValue(m.Value, parameters(m.Value))
                        End If
                    Next
                    Using reader As SqliteDataReader = cmd.ExecuteReader()
                        If reader.FieldCount > 0 Then
                            WriteResult(w, reader, more)
                        Else
                            Done(w, &H10US Or more, &HC3, reader.RecordsAffected)
                        End If
                    End Using
                End Using
            Catch ex As Exception
                WriteError(w, ex.Message)
                Done(w, 2, 0, 0)
                Exit For
            End Try
        Next
        Return ms.ToArray()
    End Function

    ' Column kinds: b = bit (BITN), i = integer (INTN 8), f = real (FLTN 8), s = text (NVARCHAR).
    Private Function Kind(reader As SqliteDataReader, ordinal As Integer) As Char
        Dim declared As String
        Try
            declared = reader.GetDataTypeName(ordinal).ToUpperInvariant()
        Catch ex As Exception
            declared = "TEXT"
        End Try
        If declared.Contains("BIT") Then Return "b"c
        If declared.Contains("INT") Then Return "i"c
        If declared.Contains("REAL") OrElse declared.Contains("FLOA") OrElse declared.Contains("DOUB") Then Return "f"c
        Return "s"c
    End Function

    Private Sub WriteResult(w As BinaryWriter, reader As SqliteDataReader, more As UShort)
        Dim count As Integer = reader.FieldCount
        Dim kinds(count - 1) As Char
        Dim rows As New List(Of Object())
        Dim hasRow As Boolean = reader.Read()
        For c As Integer = 0 To count - 1
            kinds(c) = Kind(reader, c)
        Next
        While hasRow
            Dim values(count - 1) As Object
            reader.GetValues(values)
            rows.Add(values)
            hasRow = reader.Read()
        End While
        ' Text over 4000 characters goes as nvarchar(max) in PLP form.
        Dim plp(count - 1) As Boolean
        For c As Integer = 0 To count - 1
            Dim column As Integer = c
            plp(c) = kinds(c) = "s"c AndAlso rows.Exists(Function(row) row(column).ToString().Length > 4000)
        Next

        w.Write(CByte(&H81)) : w.Write(CUShort(count))
        For c As Integer = 0 To count - 1
            w.Write(0UI) : w.Write(CUShort(1))
            Select Case kinds(c)
                Case "b"c : w.Write(New Byte() {&H68, 1})
                Case "i"c : w.Write(New Byte() {&H26, 8})
                Case "f"c : w.Write(New Byte() {&H6D, 8})
                Case Else : w.Write(CByte(&HE7)) : w.Write(If(plp(c), &HFFFFUS, 8000US)) : w.Write(Collation)
            End Select
            Dim name As String = reader.GetName(c)
            w.Write(CByte(name.Length)) : w.Write(Encoding.Unicode.GetBytes(name))
        Next

        For Each row As Object() In rows
            w.Write(CByte(&HD1))
            For c As Integer = 0 To count - 1
                Dim value As Object = row(c)
                If TypeOf value Is DBNull Then
                    If kinds(c) <> "s"c Then
                        w.Write(CByte(0))
                    ElseIf plp(c) Then
                        w.Write(UInt64.MaxValue)
                    Else
                        w.Write(&HFFFFUS)
                    End If
                    Continue For
                End If
                Select Case kinds(c)
                    Case "b"c : w.Write(CByte(1)) : w.Write(CByte(If(CBool(value), 1, 0)))
                    Case "i"c : w.Write(CByte(8)) : w.Write(CLng(value))
                    Case "f"c : w.Write(CByte(8)) : w.Write(CDbl(value))
                    Case Else
                        Dim text As Byte() = Encoding.Unicode.GetBytes(value.ToString())
                        If plp(c) Then
                            w.Write(CULng(text.Length))
                            If text.Length > 0 Then w.Write(text.Length) : w.Write(text)
                            w.Write(0)
                        Else
                            w.Write(CUShort(text.Length)) : w.Write(text)
                        End If
                End Select
            Next
        Next
        Done(w, &H10US Or more, &HC1, rows.Count)
    End Sub

    Private Sub WriteError(w As BinaryWriter, message As String)
        Dim text As Byte() = Encoding.Unicode.GetBytes(message)
        w.Write(CByte(&HAA)) : w.Write(CUShort(4 + 1 + 1 + 2 + text.Length + 1 + 1 + 4))
        w.Write(50000) : w.Write(CByte(1)) : w.Write(CByte(16))
        w.Write(CUShort(message.Length)) : w.Write(text)
        w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(1)
    End Sub

    Private Sub Done(w As BinaryWriter, status As UShort, command As UShort, count As Long)
        w.Write(CByte(&HFD)) : w.Write(status) : w.Write(command) : w.Write(count)
    End Sub

End Module
