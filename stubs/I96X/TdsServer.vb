' Stand-in for the building-control system's SQL Server (database i96X), which cmdKombiWeist and Button1 read
' through System.Data.SqlClient: a small TDS listener that logs every client in (no TLS, no password check), runs
' each statement it receives on PostgreSQL through TORTERIODataSource (which rewrites SQL Server's dialect) and
' sends the rows back. It answers what the two jobs send: a plain statement (SQL batch) and a statement with
' nvarchar parameters (sp_executesql as RPC).
Imports System.Configuration
Imports System.Data.Common
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports TORTERIO.XMLStructure

Public Class TdsServer
    Private ReadOnly m_Listener As TcpListener
    Private ReadOnly m_Database As String

    ' Listens on "address:port" and runs the statements on the PostgreSQL database of the connection string.
    Public Sub New(listen As String, database As String)
        Dim endPoint = listen.Split(":"c)
        m_Listener = New TcpListener(IPAddress.Parse(endPoint(0)), CInt(endPoint(1)))
        m_Database = database
    End Sub

    ' The stand-in as a program of its own, configured in App.config.
    Public Shared Sub Main()
        Dim listen = ConfigurationManager.AppSettings("Listen")
        Dim server As New TdsServer(listen, ConfigurationManager.AppSettings("Database"))
        server.Start()
        Console.WriteLine("i96X stand-in listening on " & listen)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Start()
        m_Listener.Start()
        Dim accept As New Thread(Sub()
                                     Try
                                         Do
                                             Dim session As New Thread(AddressOf Serve) With {.IsBackground = True}
                                             session.Start(m_Listener.AcceptTcpClient())
                                         Loop
                                     Catch ex As SocketException
                                         ' stopped
                                     End Try
                                 End Sub) With {.IsBackground = True}
        accept.Start()
    End Sub

    Public Sub [Stop]()
        m_Listener.Stop()
    End Sub

    ' One client: each request message gets its answer, until the client closes the connection.
    Private Sub Serve(client As Object)
        Using connection = CType(client, TcpClient), stream = connection.GetStream()
            Dim ds As New TORTERIODataSource(m_Database)
            Dim packetSize = 4096
            Dim type As Byte, message As Byte() = Nothing
            Try
                While ReadMessage(stream, type, message)
                    Dim answer As New MemoryStream
                    Dim w As New BinaryWriter(answer)
                    Select Case type
                        Case &H12
                            WritePreLogin(w)
                        Case &H10
                            packetSize = BitConverter.ToInt32(message, 8)
                            WriteLoginAck(w, packetSize)
                        Case &H1
                            Dim headersLength = BitConverter.ToInt32(message, 0)
                            Run(w, ds, Encoding.Unicode.GetString(message, headersLength, message.Length - headersLength), New DbParameter() {}, False)
                        Case &H3
                            Dim values = ReadRpcParameters(message)
                            Run(w, ds, values(0).Value, values.Skip(2).Select(Function(p) ds.GetNewParameter(p.Name, p.Value)).ToArray(), True)
                        Case Else
                            WriteError(w, "not supported by the stand-in: request type " & type)
                    End Select
                    Send(stream, answer.ToArray(), packetSize)
                End While
            Catch ex As IOException
                ' the client went away
            End Try
        End Using
    End Sub

    Private Shared Function ReadMessage(stream As Stream, ByRef type As Byte, ByRef message As Byte()) As Boolean
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(stream, header) Then Return False
            Dim part(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExactly(stream, part) Then Return False
            body.Write(part, 0, part.Length)
        Loop Until (header(1) And 1) = 1
        type = header(0)
        message = body.ToArray()
        Return True
    End Function

    Private Shared Function ReadExactly(stream As Stream, buffer As Byte()) As Boolean
        Dim read = 0
        While read < buffer.Length
            Dim n = stream.Read(buffer, read, buffer.Length - read)
            If n = 0 Then Return False
            read += n
        End While
        Return True
    End Function

    ' The answer in packets of the agreed size; status 1 marks the last one.
    Private Shared Sub Send(stream As Stream, data As Byte(), packetSize As Integer)
        Dim offset = 0, packetId = 1
        Do
            Dim size = Math.Min(packetSize - 8, data.Length - offset)
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(offset + size = data.Length, 1, 0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = CByte(packetId Mod 256)
            Array.Copy(data, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId += 1
        Loop Until offset = data.Length
    End Sub

    ' Options VERSION, ENCRYPTION (2: not supported, so the client sends everything in clear), INSTOPT, THREADID, MARS.
    Private Shared Sub WritePreLogin(w As BinaryWriter)
        Dim options = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim offset = options.Length * 5 + 1
        For i = 0 To options.Length - 1
            w.Write(CByte(i))
            w.Write(New Byte() {CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            offset += options(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each value In options
            w.Write(value)
        Next
    End Sub

    ' ENVCHANGE database, LOGINACK (TDS 7.4), ENVCHANGE packet size and SQL collation, DONE.
    Private Shared Sub WriteLoginAck(w As BinaryWriter, packetSize As Integer)
        Token(w, &HE3, Sub(b)
                           b.Write(CByte(1))
                           WriteBVarChar(b, "i96X")
                           WriteBVarChar(b, "master")
                       End Sub)
        Token(w, &HAD, Sub(b)
                           b.Write(CByte(1))
                           b.Write(New Byte() {&H74, 0, 0, 4})
                           WriteBVarChar(b, "i96X stand-in")
                           b.Write(New Byte() {15, 0, 0, 0})
                       End Sub)
        Token(w, &HE3, Sub(b)
                           b.Write(CByte(4))
                           WriteBVarChar(b, packetSize.ToString())
                           WriteBVarChar(b, packetSize.ToString())
                       End Sub)
        Token(w, &HE3, Sub(b)
                           b.Write(CByte(7))
                           b.Write(CByte(5))
                           b.Write(Collation)
                           b.Write(CByte(0))
                       End Sub)
        WriteDone(w, &HFD, 0, 0)
    End Sub

    ' Latin1_General_CI_AS
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    ' ALL_HEADERS, the procedure (sp_executesql by its id), option flags, then each parameter as name and value:
    ' the statement, its declaration, then the values. Only nvarchar parameters are read.
    Private Shared Function ReadRpcParameters(message As Byte()) As List(Of (Name As String, Value As String))
        Dim r As New BinaryReader(New MemoryStream(message))
        r.ReadBytes(r.ReadInt32() - 4)
        Dim nameLength = r.ReadUInt16()
        r.ReadBytes(If(nameLength = &HFFFF, 2, nameLength * 2))
        r.ReadUInt16()
        Dim values As New List(Of (Name As String, Value As String))
        While r.BaseStream.Position < message.Length
            Dim name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            r.ReadByte()
            Dim type = r.ReadByte()
            If type <> &HE7 Then Throw New NotSupportedException("parameter type " & type)
            r.ReadBytes(7)
            Dim length = r.ReadUInt16()
            values.Add((name, If(length = &HFFFF, Nothing, Encoding.Unicode.GetString(r.ReadBytes(length)))))
        End While
        Return values
    End Function

    ' Runs the statement and writes its rows, or the error that PostgreSQL gave.
    Private Shared Sub Run(w As BinaryWriter, ds As TORTERIODataSource, sql As String, parameters As DbParameter(), rpc As Boolean)
        Dim table As DataTable
        Try
            table = ds.RunQuery(sql, parameters)
        Catch ex As Exception
            WriteError(w, ex.Message)
            Return
        End Try
        If table.Columns.Count > 0 Then WriteRows(w, table)
        If rpc Then
            WriteDone(w, &HFF, &H10, table.Rows.Count)
            w.Write(CByte(&H79))
            w.Write(0I)
            WriteDone(w, &HFE, 0, 0)
        Else
            WriteDone(w, &HFD, &H10, table.Rows.Count)
        End If
    End Sub

    ' COLMETADATA, then a ROW per row.
    Private Shared Sub WriteRows(w As BinaryWriter, table As DataTable)
        Dim columns = table.Columns.Cast(Of DataColumn)().ToArray()
        Dim typeInfos = columns.Select(AddressOf TypeInfo).ToArray()
        w.Write(CByte(&H81))
        w.Write(CUShort(columns.Length))
        For c = 0 To columns.Length - 1
            w.Write(0I)
            w.Write(CUShort(1))
            w.Write(typeInfos(c))
            WriteBVarChar(w, columns(c).ColumnName)
        Next
        For Each row As DataRow In table.Rows
            w.Write(CByte(&HD1))
            For c = 0 To columns.Length - 1
                Dim value = row(c)
                Dim dataType = typeInfos(c)(0)
                If value Is DBNull.Value Then
                    If dataType = &HE7 Then w.Write(CUShort(&HFFFF)) Else w.Write(CByte(0))
                    Continue For
                End If
                Select Case dataType
                    Case &H26
                        w.Write(typeInfos(c)(1))
                        If typeInfos(c)(1) = 4 Then w.Write(CInt(value)) Else w.Write(CLng(value))
                    Case &H6D
                        w.Write(CByte(8))
                        w.Write(CDbl(value))
                    Case &H6F
                        ' days since 1900-01-01, then three-hundredths of a second since midnight
                        Dim d = CDate(value)
                        w.Write(CByte(8))
                        w.Write(CInt((d.Date - New Date(1900, 1, 1)).TotalDays))
                        w.Write(CUInt(Math.Round(d.TimeOfDay.TotalSeconds * 300)))
                    Case Else
                        Dim text = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                        w.Write(CUShort(text.Length))
                        w.Write(text)
                End Select
            Next
        Next
    End Sub

    ' Whole numbers go as INTN, other numbers as FLTN, timestamps as DATETIMN, everything else as NVARCHAR(4000).
    Private Shared Function TypeInfo(column As DataColumn) As Byte()
        Select Case Type.GetTypeCode(column.DataType)
            Case TypeCode.Int16, TypeCode.Int32 : Return New Byte() {&H26, 4}
            Case TypeCode.Int64 : Return New Byte() {&H26, 8}
            Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : Return New Byte() {&H6D, 8}
            Case TypeCode.DateTime : Return New Byte() {&H6F, 8}
            Case Else : Return New Byte() {&HE7, &H40, &H1F}.Concat(Collation).ToArray()
        End Select
    End Function

    ' ERROR (severity 16), then DONE with its error bit.
    Private Shared Sub WriteError(w As BinaryWriter, message As String)
        Token(w, &HAA, Sub(b)
                           b.Write(50000I)
                           b.Write(New Byte() {1, 16})
                           b.Write(CUShort(message.Length))
                           b.Write(Encoding.Unicode.GetBytes(message))
                           WriteBVarChar(b, "i96X")
                           WriteBVarChar(b, "")
                           b.Write(1I)
                       End Sub)
        WriteDone(w, &HFD, 2, 0)
    End Sub

    Private Shared Sub WriteDone(w As BinaryWriter, token As Byte, status As UShort, rowCount As Long)
        w.Write(token)
        w.Write(status)
        w.Write(CUShort(&HC1))
        w.Write(rowCount)
    End Sub

    ' A token whose body follows its 2-byte length.
    Private Shared Sub Token(w As BinaryWriter, token As Byte, writeBody As Action(Of BinaryWriter))
        Dim body As New MemoryStream
        writeBody(New BinaryWriter(body))
        w.Write(token)
        w.Write(CUShort(body.Length))
        w.Write(body.ToArray())
    End Sub

    Private Shared Sub WriteBVarChar(w As BinaryWriter, text As String)
        w.Write(CByte(text.Length))
        w.Write(Encoding.Unicode.GetBytes(text))
    End Sub
End Class
