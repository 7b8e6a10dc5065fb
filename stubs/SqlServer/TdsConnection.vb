' One client connection of the SQL Server stand-in (see Program.vb): the TDS messages that
' System.Data.SqlClient sends with Encrypt=False (MS-TDS: PRELOGIN, LOGIN7, SQL batch, RPC,
' attention) and the token streams it reads back.

''' <summary>One parameter of an RPC call: name without "@", value (DBNull for NULL) and CLR type.</summary>
Public Class RpcParameter
  Public Name As String
  Public Value As Object
  Public ClrType As Type
  Public IsDefault As Boolean
End Class

''' <summary>A result set: column names and types, and rows of values.</summary>
Public Class ResultSet
  Public Columns As New List(Of DataColumn)
  Public Rows As New List(Of Object())
End Class

Public Class TdsConnection
  Private Const PacketTypeBatch As Byte = &H1
  Private Const PacketTypeRpc As Byte = &H3
  Private Const PacketTypeReply As Byte = &H4
  Private Const PacketTypeAttention As Byte = &H6
  Private Const PacketTypeLogin7 As Byte = &H10
  Private Const PacketTypePrelogin As Byte = &H12

  Private Const DoneFinal As Integer = &H0
  Private Const DoneMore As Integer = &H1
  Private Const DoneError As Integer = &H2
  Private Const DoneCount As Integer = &H10
  Private Const DoneAttention As Integer = &H20

  ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, flags ignore case/kana/width, sort ID 52 (code page 1252).
  Private Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}
  Private Shared ReadOnly VarCharEncoding As Encoding = Encoding.GetEncoding(1252)

  Private ReadOnly _client As TcpClient
  Private ReadOnly _stream As NetworkStream
  Private ReadOnly _store As Store
  Private _database As String = "master"
  Private _packetSize As Integer = 4096

  Public Sub New(ByVal client As TcpClient, ByVal store As Store)
    _client = client
    _stream = client.GetStream()
    _store = store
  End Sub

  Public Sub Run()
    Try
      Do
        Dim messageType As Byte
        Dim payload() As Byte = ReadMessage(messageType)
        If payload Is Nothing Then Exit Do
        Select Case messageType
          Case PacketTypePrelogin
            SendMessage(PreloginResponse())
          Case PacketTypeLogin7
            SendMessage(LoginResponse(payload))
          Case PacketTypeBatch
            SendMessage(BatchResponse(payload))
          Case PacketTypeRpc
            SendMessage(RpcResponse(payload))
          Case PacketTypeAttention
            Dim reply As New TokenWriter
            reply.Done(&HFD, DoneAttention, 0)
            SendMessage(reply.ToArray())
          Case Else
            Throw New NotSupportedException("TDS message type " & messageType)
        End Select
      Loop
    Catch ex As IOException
    Catch ex As Exception
      Console.WriteLine("Connection closed after error: " & ex.ToString())
    Finally
      _client.Close()
    End Try
  End Sub

#Region " Packets "
  ''' <summary>Reads packets up to the one marked end-of-message; Nothing when the client has gone.</summary>
  Private Function ReadMessage(ByRef messageType As Byte) As Byte()
    Dim message As New MemoryStream
    Do
      Dim header() As Byte = ReadExact(8)
      If header Is Nothing Then Return Nothing
      messageType = header(0)
      Dim length As Integer = header(2) * 256 + header(3)
      Dim body() As Byte = ReadExact(length - 8)
      If body Is Nothing Then Return Nothing
      message.Write(body, 0, body.Length)
      ' Only the end-of-message bit is tested; other status bits, such as the one asking to reset
      ' the connection, are ignored, where SQL Server would reset the session state.
      If (header(1) And &H1) = &H1 Then Exit Do
    Loop
    Return message.ToArray()
  End Function

  Private Function ReadExact(ByVal count As Integer) As Byte()
    Dim buffer(count - 1) As Byte
    Dim offset As Integer = 0
    While offset < count
      Dim read As Integer = _stream.Read(buffer, offset, count - offset)
      If read = 0 Then Return Nothing
      offset += read
    End While
    Return buffer
  End Function

  ''' <summary>Sends a tabular-result message split into packets of the negotiated size.</summary>
  Private Sub SendMessage(ByVal payload() As Byte)
    Dim chunkSize As Integer = _packetSize - 8
    Dim offset As Integer = 0
    Dim packetId As Integer = 1
    Do
      Dim size As Integer = Math.Min(chunkSize, payload.Length - offset)
      Dim isLast As Boolean = (offset + size >= payload.Length)
      Dim packet(size + 7) As Byte
      packet(0) = PacketTypeReply
      packet(1) = CByte(If(isLast, 1, 0))
      packet(2) = CByte((size + 8) >> 8)
      packet(3) = CByte((size + 8) And &HFF)
      packet(4) = 0
      ' The SPID bytes are fixed, so every connection reports the same session ID, unlike SQL
      ' Server, which gives each session its own.
      packet(5) = &H34
      packet(6) = CByte(packetId And &HFF)
      packet(7) = 0
      Array.Copy(payload, offset, packet, 8, size)
      _stream.Write(packet, 0, packet.Length)
      offset += size
      packetId += 1
      If isLast Then Exit Do
    Loop
    _stream.Flush()
  End Sub
#End Region

#Region " Pre-login and login "
  ''' <summary>PRELOGIN answer: version 12.0, encryption not supported, no instance, no MARS.</summary>
  Private Function PreloginResponse() As Byte()
    Dim options()() As Byte = {New Byte() {12, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
    Dim tokens() As Byte = {0, 1, 2, 4}
    Dim result As New MemoryStream
    Dim dataOffset As Integer = tokens.Length * 5 + 1
    For index As Integer = 0 To tokens.Length - 1
      result.WriteByte(tokens(index))
      result.WriteByte(CByte(dataOffset >> 8))
      result.WriteByte(CByte(dataOffset And &HFF))
      result.WriteByte(0)
      result.WriteByte(CByte(options(index).Length))
      dataOffset += options(index).Length
    Next
    result.WriteByte(&HFF)
    For Each optionData() As Byte In options
      result.Write(optionData, 0, optionData.Length)
    Next
    Return result.ToArray()
  End Function

  ''' <summary>
  ''' LOGIN7 answer: the database from the login record and the collation and packet size as
  ''' ENVCHANGE tokens, LOGINACK for TDS 7.4, DONE. Any user name and password are accepted.
  ''' </summary>
  Private Function LoginResponse(ByVal login() As Byte) As Byte()
    Dim requestedPacketSize As Integer = BitConverter.ToInt32(login, 8)
    Dim databaseOffset As Integer = BitConverter.ToUInt16(login, 68)
    Dim databaseLength As Integer = BitConverter.ToUInt16(login, 70)
    If databaseLength > 0 Then _database = Encoding.Unicode.GetString(login, databaseOffset, databaseLength * 2)
    _store.Database(_database)

    Dim reply As New TokenWriter
    reply.EnvChangeText(1, _database, "master")
    reply.EnvChangeBytes(7, Collation)
    reply.LoginAck()
    If requestedPacketSize >= 512 AndAlso requestedPacketSize <= 32767 Then
      reply.EnvChangeText(4, requestedPacketSize.ToString(), _packetSize.ToString())
    End If
    reply.Done(&HFD, DoneFinal, 0)
    Dim result() As Byte = reply.ToArray()
    If requestedPacketSize >= 512 AndAlso requestedPacketSize <= 32767 Then _packetSize = requestedPacketSize
    Return result
  End Function
#End Region

#Region " SQL batch and RPC "
  Private Shared Function SkipAllHeaders(ByVal payload() As Byte) As Integer
    Return BitConverter.ToInt32(payload, 0)
  End Function

  Private Function BatchResponse(ByVal payload() As Byte) As Byte()
    Dim offset As Integer = SkipAllHeaders(payload)
    Dim sql As String = Encoding.Unicode.GetString(payload, offset, payload.Length - offset)
    Dim reply As New TokenWriter
    Try
      Dim result As ResultSet = SqlQuery.Execute(_store, _database, sql, New List(Of RpcParameter))
      reply.Result(result)
      reply.Done(&HFD, DoneCount, result.Rows.Count)
    Catch ex As Exception
      Console.WriteLine(_database & ": " & ex.Message & " in: " & sql)
      reply.ErrorMessage(ex.Message)
      reply.Done(&HFD, DoneError, 0)
    End Try
    Return reply.ToArray()
  End Function

  Private Function RpcResponse(ByVal payload() As Byte) As Byte()
    Dim reader As New PayloadReader(payload, SkipAllHeaders(payload))
    Dim nameLength As Integer = reader.UInt16()
    Dim procedureName As String
    If nameLength = &HFFFF Then
      Dim procedureId As Integer = reader.UInt16()
      ' Only procedure ID 10 is served; SQL Server also accepts the other well-known IDs, such as
      ' those for sp_prepare and sp_execute, which are rejected here.
      If procedureId <> 10 Then Throw New NotSupportedException("RPC procedure ID " & procedureId)
      procedureName = "sp_executesql"
    Else
      procedureName = reader.Unicode(nameLength)
    End If
    ' The option flags are skipped, so requests such as no-metadata or recompile have no effect
    ' here.
    reader.UInt16() 'option flags
    Dim parameters As New List(Of RpcParameter)
    While reader.Position < payload.Length
      parameters.Add(reader.Parameter())
    End While

    ' [dbo].[PostCrash] names the procedure PostCrash.
    procedureName = procedureName.Substring(procedureName.LastIndexOf("."c) + 1).Trim("["c, "]"c)

    Dim reply As New TokenWriter
    Try
      Dim returnStatus As Integer = 0
      If procedureName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
        ' Parameter 1, the declaration string of sp_executesql, is dropped unread and values are
        ' matched by name only, whereas SQL Server parses the declarations and checks the values
        ' against them.
        Dim result As ResultSet = SqlQuery.Execute(_store, _database, CStr(parameters(0).Value), parameters.GetRange(2, parameters.Count - 2))
        reply.Result(result)
        reply.Done(&HFF, DoneCount Or DoneMore, result.Rows.Count)
      ElseIf _store.IsSeededTable(_database, procedureName) Then
        Dim result As ResultSet
        SyncLock _store.SyncRoot
          result = SqlQuery.TableResult(_store.Database(_database).Tables(procedureName), Nothing, Nothing)
        End SyncLock
        reply.Result(result)
        reply.Done(&HFF, DoneCount Or DoneMore, result.Rows.Count)
      Else
        ' Any other name is not looked up as a stored procedure: it goes to the store's Record,
        ' whose result becomes the return status, and the DONEINPROC always reports one row.
        returnStatus = _store.Record(_database, procedureName, parameters)
        reply.Done(&HFF, DoneCount Or DoneMore, 1)
      End If
      reply.ReturnStatus(returnStatus)
      reply.Done(&HFE, DoneFinal, 0)
    Catch ex As Exception
      Console.WriteLine(_database & ": " & ex.Message & " in " & procedureName)
      reply = New TokenWriter
      reply.ErrorMessage(ex.Message)
      reply.Done(&HFE, DoneError, 0)
    End Try
    Return reply.ToArray()
  End Function
#End Region

  ''' <summary>Reads the little-endian fields of a request payload.</summary>
  Private Class PayloadReader
    Private ReadOnly _data() As Byte
    Public Position As Integer

    Public Sub New(ByVal data() As Byte, ByVal position As Integer)
      _data = data
      Me.Position = position
    End Sub

    Public Function Byte1() As Integer
      Position += 1
      Return _data(Position - 1)
    End Function

    Public Function UInt16() As Integer
      Position += 2
      Return BitConverter.ToUInt16(_data, Position - 2)
    End Function

    Public Function Bytes(ByVal count As Integer) As Byte()
      Dim result(count - 1) As Byte
      Array.Copy(_data, Position, result, 0, count)
      Position += count
      Return result
    End Function

    Public Function Unicode(ByVal characters As Integer) As String
      Return Encoding.Unicode.GetString(Bytes(characters * 2))
    End Function

    ''' <summary>Little-endian unsigned integer of 1 to 8 bytes.</summary>
    Public Function Unsigned(ByVal count As Integer) As ULong
      Dim result As ULong = 0
      For index As Integer = count - 1 To 0 Step -1
        result = (result << 8) Or _data(Position + index)
      Next
      Position += count
      Return result
    End Function

    ''' <summary>A partially length-prefixed value: chunks after an 8-byte total, up to a zero chunk.</summary>
    Private Function Plp() As Byte()
      Dim total As ULong = Unsigned(8)
      If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
      Dim value As New MemoryStream
      Do
        Dim chunk As Integer = CInt(Unsigned(4))
        If chunk = 0 Then Exit Do
        value.Write(Bytes(chunk), 0, chunk)
      Loop
      Return value.ToArray()
    End Function

    ''' <summary>One RPC parameter: B_VARCHAR name, status flags, TYPE_INFO and value.</summary>
    Public Function Parameter() As RpcParameter
      Dim result As New RpcParameter
      result.Name = Unicode(Byte1()).TrimStart("@"c)
      ' Only the default-value bit of the status byte is read; the by-reference bit is ignored, so
      ' output parameters never get the RETURNVALUE tokens SQL Server sends for them.
      result.IsDefault = (Byte1() And &H2) = &H2
      Dim dataType As Integer = Byte1()
      Select Case dataType
        Case &H26 'INTN
          Byte1()
          Dim length As Integer = Byte1()
          result.ClrType = GetType(Integer)
          If length = 8 Then result.ClrType = GetType(Long)
          If length = 0 Then
            result.Value = DBNull.Value
          ElseIf length = 8 Then
            result.Value = CLng(Unsigned(8))
          Else
            Dim raw As ULong = Unsigned(length)
            Dim bits As Integer = length * 8
            Dim signed As Long = CLng(raw)
            If length < 8 AndAlso (raw And (1UL << (bits - 1))) <> 0 Then signed -= (1L << bits)
            result.Value = CInt(signed)
          End If
        Case &H68 'BITN
          Byte1()
          result.ClrType = GetType(Boolean)
          Dim length As Integer = Byte1()
          result.Value = If(length = 0, CObj(DBNull.Value), CObj(Byte1() <> 0))
        Case &H6D 'FLTN
          Byte1()
          Dim length As Integer = Byte1()
          result.ClrType = GetType(Double)
          If length = 0 Then
            result.Value = DBNull.Value
          ElseIf length = 4 Then
            result.Value = CDbl(BitConverter.ToSingle(Bytes(4), 0))
          Else
            result.Value = BitConverter.ToDouble(Bytes(8), 0)
          End If
        Case &H6F 'DATETIMN: days since 1900-01-01 and 1/300 seconds
          Byte1()
          Dim length As Integer = Byte1()
          result.ClrType = GetType(Date)
          If length = 0 Then
            result.Value = DBNull.Value
          Else
            Dim days As Integer = BitConverter.ToInt32(Bytes(4), 0)
            Dim ticks As Long = CLng(Unsigned(4))
            result.Value = New Date(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 1000.0 / 300.0))
          End If
        Case &H28 'DATEN: days since 0001-01-01
          Dim length As Integer = Byte1()
          result.ClrType = GetType(Date)
          result.Value = If(length = 0, CObj(DBNull.Value), CObj(New Date(1, 1, 1).AddDays(CDbl(Unsigned(3)))))
        Case &H29 'TIMEN: units of 10^-scale seconds
          Dim scale As Integer = Byte1()
          Dim length As Integer = Byte1()
          result.ClrType = GetType(TimeSpan)
          result.Value = If(length = 0, CObj(DBNull.Value), CObj(New TimeSpan(CLng(Unsigned(length)) * CLng(Math.Pow(10, 7 - scale)))))
        Case &H2A 'DATETIME2N: time as TIMEN, then date as DATEN
          Dim scale As Integer = Byte1()
          Dim length As Integer = Byte1()
          result.ClrType = GetType(Date)
          If length = 0 Then
            result.Value = DBNull.Value
          Else
            Dim time As Long = CLng(Unsigned(length - 3)) * CLng(Math.Pow(10, 7 - scale))
            result.Value = New Date(1, 1, 1).AddDays(CDbl(Unsigned(3))).AddTicks(time)
          End If
        Case &H6A, &H6C 'DECIMALN, NUMERICN: sign byte, then the unscaled value little-endian
          Byte1()
          Byte1()
          Dim scale As Integer = Byte1()
          Dim length As Integer = Byte1()
          result.ClrType = GetType(Decimal)
          If length = 0 Then
            result.Value = DBNull.Value
          Else
            Dim positive As Boolean = (Byte1() = 1)
            Dim magnitude() As Byte = Bytes(length - 1)
            Dim parts(3) As Integer
            For index As Integer = 0 To magnitude.Length - 1
              parts(index \ 4) = parts(index \ 4) Or (CInt(magnitude(index)) << (8 * (index Mod 4)))
            Next
            result.Value = New Decimal(parts(0), parts(1), parts(2), Not positive, CByte(scale))
          End If
        Case &HA7, &HAF, &HE7, &HEF 'BIGVARCHAR, BIGCHAR, NVARCHAR, NCHAR
          Dim maxLength As Integer = UInt16()
          Bytes(5) 'collation
          result.ClrType = GetType(String)
          Dim raw() As Byte
          If maxLength = &HFFFF Then
            raw = Plp()
          Else
            Dim length As Integer = UInt16()
            raw = If(length = &HFFFF, Nothing, Bytes(length))
          End If
          If raw Is Nothing Then
            result.Value = DBNull.Value
          ElseIf dataType = &HE7 OrElse dataType = &HEF Then
            result.Value = Encoding.Unicode.GetString(raw)
          Else
            ' VARCHAR and CHAR values are always decoded as code page 1252, whatever collation
            ' came with the parameter, unlike SQL Server, which uses the collation's code page.
            result.Value = VarCharEncoding.GetString(raw)
          End If
        Case Else
          ' Types such as VARBINARY, UNIQUEIDENTIFIER or MONEY end here with an exception, though
          ' SQL Server accepts them.
          Throw New NotSupportedException("Parameter type 0x" & dataType.ToString("X2") & " of @" & result.Name)
      End Select
      Return result
    End Function
  End Class

  ''' <summary>Builds a token stream (MS-TDS 2.2.7) in little-endian order.</summary>
  Private Class TokenWriter
    Private ReadOnly _buffer As New MemoryStream
    Private ReadOnly _writer As New BinaryWriter(_buffer, Encoding.Unicode)

    Public Function ToArray() As Byte()
      _writer.Flush()
      Return _buffer.ToArray()
    End Function

    Private Shared Function BVarChar(ByVal text As String) As Byte()
      Dim result As New MemoryStream
      result.WriteByte(CByte(text.Length))
      Dim data() As Byte = Encoding.Unicode.GetBytes(text)
      result.Write(data, 0, data.Length)
      Return result.ToArray()
    End Function

    Private Sub WriteWithLength(ByVal tokenType As Byte, ByVal body() As Byte)
      _writer.Write(tokenType)
      _writer.Write(CUShort(body.Length))
      _writer.Write(body)
    End Sub

    Public Sub EnvChangeText(ByVal changeType As Byte, ByVal newValue As String, ByVal oldValue As String)
      Dim body As New MemoryStream
      body.WriteByte(changeType)
      Dim newBytes() As Byte = BVarChar(newValue)
      Dim oldBytes() As Byte = BVarChar(oldValue)
      body.Write(newBytes, 0, newBytes.Length)
      body.Write(oldBytes, 0, oldBytes.Length)
      WriteWithLength(&HE3, body.ToArray())
    End Sub

    Public Sub EnvChangeBytes(ByVal changeType As Byte, ByVal newValue() As Byte)
      Dim body As New MemoryStream
      body.WriteByte(changeType)
      body.WriteByte(CByte(newValue.Length))
      body.Write(newValue, 0, newValue.Length)
      body.WriteByte(0)
      WriteWithLength(&HE3, body.ToArray())
    End Sub

    ''' <summary>LOGINACK: SQL_TSQL interface, TDS 7.4 (sent most significant byte first), version 12.0.</summary>
    Public Sub LoginAck()
      Dim body As New MemoryStream
      body.WriteByte(1)
      body.Write(New Byte() {&H74, 0, 0, &H4}, 0, 4)
      Dim name() As Byte = BVarChar("Microsoft SQL Server")
      body.Write(name, 0, name.Length)
      body.Write(New Byte() {12, 0, 0, 0}, 0, 4)
      WriteWithLength(&HAD, body.ToArray())
    End Sub

    ''' <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF) with an 8-byte row count.</summary>
    Public Sub Done(ByVal tokenType As Byte, ByVal status As Integer, ByVal rowCount As Long)
      _writer.Write(tokenType)
      _writer.Write(CUShort(status))
      _writer.Write(CUShort(0))
      _writer.Write(rowCount)
    End Sub

    Public Sub ReturnStatus(ByVal value As Integer)
      _writer.Write(CByte(&H79))
      _writer.Write(value)
    End Sub

    ''' <summary>ERROR token, class 16, so the client throws a SqlException with the message.</summary>
    Public Sub ErrorMessage(ByVal message As String)
      Dim body As New MemoryStream
      Dim bodyWriter As New BinaryWriter(body)
      bodyWriter.Write(50000)
      bodyWriter.Write(CByte(1))
      bodyWriter.Write(CByte(16))
      bodyWriter.Write(CUShort(message.Length))
      bodyWriter.Write(Encoding.Unicode.GetBytes(message))
      bodyWriter.Write(BVarChar("SqlServerStandIn"))
      bodyWriter.Write(BVarChar(""))
      bodyWriter.Write(0)
      bodyWriter.Flush()
      WriteWithLength(&HAA, body.ToArray())
    End Sub

    ''' <summary>COLMETADATA and one ROW per row. Strings go as NVARCHAR(MAX), numbers as INTN/FLTN.</summary>
    Public Sub Result(ByVal result As ResultSet)
      _writer.Write(CByte(&H81))
      _writer.Write(CUShort(result.Columns.Count))
      For Each column As DataColumn In result.Columns
        _writer.Write(0) 'user type
        _writer.Write(CUShort(&H1)) 'nullable
        Select Case WireType(column.DataType)
          Case "int"
            _writer.Write(New Byte() {&H26, 4})
          Case "bigint"
            _writer.Write(New Byte() {&H26, 8})
          Case "bit"
            _writer.Write(New Byte() {&H68, 1})
          Case "float"
            _writer.Write(New Byte() {&H6D, 8})
          Case "datetime"
            _writer.Write(New Byte() {&H6F, 8})
          Case Else
            _writer.Write(New Byte() {&HE7, &HFF, &HFF})
            _writer.Write(Collation)
        End Select
        _writer.Write(BVarChar(column.ColumnName))
      Next
      For Each values() As Object In result.Rows
        _writer.Write(CByte(&HD1))
        For index As Integer = 0 To result.Columns.Count - 1
          WriteValue(WireType(result.Columns(index).DataType), values(index))
        Next
      Next
    End Sub

    Private Shared Function WireType(ByVal clrType As Type) As String
      If clrType Is GetType(Integer) OrElse clrType Is GetType(Short) OrElse clrType Is GetType(Byte) Then Return "int"
      If clrType Is GetType(Long) Then Return "bigint"
      If clrType Is GetType(Boolean) Then Return "bit"
      ' DECIMAL, SMALLINT and TINYINT columns go out widened to FLOAT or INT, so the client reads
      ' Double or Int32 where SQL Server would return Decimal, Int16 or Byte.
      If clrType Is GetType(Double) OrElse clrType Is GetType(Single) OrElse clrType Is GetType(Decimal) Then Return "float"
      If clrType Is GetType(Date) Then Return "datetime"
      Return "nvarchar"
    End Function

    Private Sub WriteValue(ByVal wire As String, ByVal value As Object)
      Dim isNull As Boolean = (value Is Nothing OrElse IsDBNull(value))
      Select Case wire
        Case "int"
          If isNull Then _writer.Write(CByte(0)) Else _writer.Write(CByte(4)) : _writer.Write(Convert.ToInt32(value))
        Case "bigint"
          If isNull Then _writer.Write(CByte(0)) Else _writer.Write(CByte(8)) : _writer.Write(Convert.ToInt64(value))
        Case "bit"
          If isNull Then _writer.Write(CByte(0)) Else _writer.Write(CByte(1)) : _writer.Write(CByte(If(CBool(value), 1, 0)))
        Case "float"
          If isNull Then _writer.Write(CByte(0)) Else _writer.Write(CByte(8)) : _writer.Write(Convert.ToDouble(value))
        Case "datetime"
          If isNull Then
            _writer.Write(CByte(0))
          Else
            Dim moment As Date = CDate(value)
            _writer.Write(CByte(8))
            _writer.Write(CInt((moment.Date - New Date(1900, 1, 1)).TotalDays))
            _writer.Write(CUInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 300.0 / 1000.0)))
          End If
        Case Else
          If isNull Then
            _writer.Write(&HFFFFFFFFFFFFFFFFUL)
          Else
            Dim data() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(value))
            _writer.Write(CULng(data.Length))
            If data.Length > 0 Then
              _writer.Write(data.Length)
              _writer.Write(data)
            End If
            _writer.Write(0)
          End If
      End Select
    End Sub
  End Class
End Class
