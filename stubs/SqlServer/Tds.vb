' Stand-in for SQL Server: the TDS wire format (packets, tokens, the login's NTLM/SPNEGO answer)
' as Mono's System.Data.SqlClient speaks it. Only what that client needs.
Imports System.IO
Imports System.Numerics
Imports System.Text

' How a result column is sent: one of the nullable TDS types.
Public Class ColType
    Public Kind As String           ' int, bit, float, decimal, nvarchar, datetime, date, varbinary
    Public Size As Integer          ' bytes for int (1,2,4,8) and float (4,8)
    Public Precision As Integer = 38
    Public Scale As Integer
    Public Plp As Boolean          ' nvarchar(max) / varbinary(max): sent as PLP

    Public Sub New(kind As String, Optional size As Integer = 0)
        Me.Kind = kind
        Me.Size = size
    End Sub
End Class

' Reads and writes whole TDS messages (a message is one or more packets up to end-of-message).
Public Class TdsPackets
    Private ReadOnly s As Stream
    Public PacketSize As Integer = 4096
    Public LastStatus As Byte

    Public Sub New(stream As Stream)
        s = stream
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    ' Returns Nothing when the client has gone.
    Public Function Read(ByRef type As Byte) As Byte()
        Dim data As New MemoryStream()
        Dim first = True
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            Dim len = h(2) * 256 + h(3)
            Dim body = ReadExact(len - 8)
            If body Is Nothing Then Return Nothing
            If first Then type = h(0) : LastStatus = h(1) : first = False
            data.Write(body, 0, body.Length)
            If (h(1) And 1) <> 0 Then Exit Do
        Loop
        Return data.ToArray()
    End Function

    Public Sub Send(type As Byte, data As Byte())
        Dim max = PacketSize - 8
        Dim pos = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = type
            p(1) = If(last, CByte(1), CByte(0))
            p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And 255)
            ' Bytes 4-5 (SPID) and byte 7 (window) stay zero in every packet here, whereas SQL
            ' Server puts the session's SPID in bytes 4-5 of each packet it sends.
            p(6) = id : id = CByte((id + 1) And 255)
            Buffer.BlockCopy(data, pos, p, 8, n)
            s.Write(p, 0, p.Length)
            pos += n
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

' Builds a response out of tokens.
Public Class TokenWriter
    Public ReadOnly Buf As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(Buf)

    Public Const TokDone As Byte = &HFD, TokDoneProc As Byte = &HFE, TokDoneInProc As Byte = &HFF

    Public Sub Bytes(b As Byte())
        w.Write(b)
    End Sub

    Public Sub BVarchar(t As String)
        t = If(t, "")
        w.Write(CByte(t.Length))
        w.Write(Encoding.Unicode.GetBytes(t))
    End Sub

    Public Sub UsVarchar(t As String)
        t = If(t, "")
        w.Write(CUShort(t.Length))
        w.Write(Encoding.Unicode.GetBytes(t))
    End Sub

    ' Writes a token whose body starts with a USHORT length.
    Private Sub Sized(token As Byte, body As Action(Of TokenWriter))
        Dim t As New TokenWriter()
        body(t)
        Dim b = t.Buf.ToArray()
        w.Write(token)
        w.Write(CUShort(b.Length))
        w.Write(b)
    End Sub

    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(token)
        w.Write(CUShort(status))
        w.Write(CUShort(curCmd))
        w.Write(count)
    End Sub

    Public Sub ReturnStatus(v As Integer)
        w.Write(CByte(&H79))
        w.Write(v)
    End Sub

    Public Sub [Error](number As Integer, cls As Byte, msg As String)
        Sized(&HAA, Sub(t)
                        ' The state and the line number written below are always 1, and the
                        ' procedure name is always empty, whereas SQL Server reports each error's
                        ' own state, procedure and batch line.
                        t.w.Write(number)
                        t.w.Write(CByte(1))
                        t.w.Write(cls)
                        t.UsVarchar(msg)
                        t.BVarchar(Program.ServerName)
                        t.BVarchar("")
                        t.w.Write(1)
                    End Sub)
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        Sized(&HE3, Sub(t)
                        t.w.Write(type)
                        t.BVarchar(newValue)
                        t.BVarchar(oldValue)
                    End Sub)
    End Sub

    Public Sub EnvChangeBytes(type As Byte, newValue As Byte(), oldValue As Byte())
        Sized(&HE3, Sub(t)
                        t.w.Write(type)
                        t.w.Write(CByte(newValue.Length)) : t.w.Write(newValue)
                        t.w.Write(CByte(oldValue.Length)) : t.w.Write(oldValue)
                    End Sub)
    End Sub

    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' SQL_Latin1_General_CP1_CI_AS

    Public Sub LoginAck()
        Sized(&HAD, Sub(t)
                        t.w.Write(CByte(1))
                        ' The TDS version and the product version are fixed whatever the client
                        ' asked for in LOGIN7, whereas SQL Server answers with the version it
                        ' negotiated and its own build.
                        t.w.Write(New Byte() {&H74, 0, 0, 4})            ' TDS 7.4
                        t.BVarchar("Microsoft SQL Server")
                        t.w.Write(New Byte() {11, 0, &HB, &HB8})         ' 11.00.3000
                    End Sub)
    End Sub

    Public Sub ColMetadata(names As String(), types As ColType())
        w.Write(CByte(&H81))
        w.Write(CUShort(names.Length))
        For i = 0 To names.Length - 1
            Dim c = types(i)
            ' Every column gets user type 0 and flags with only the nullable bit set, whereas SQL
            ' Server sends each column's real nullability along with flags such as identity and
            ' updatable.
            w.Write(0)                    ' user type
            w.Write(CUShort(1))           ' nullable
            Select Case c.Kind
                Case "int" : w.Write(CByte(&H26)) : w.Write(CByte(c.Size))
                Case "float" : w.Write(CByte(&H6D)) : w.Write(CByte(c.Size))
                Case "bit" : w.Write(CByte(&H68)) : w.Write(CByte(1))
                Case "decimal" : w.Write(CByte(&H6A)) : w.Write(CByte(DecimalLength(c.Precision))) : w.Write(CByte(c.Precision)) : w.Write(CByte(c.Scale))
                Case "datetime" : w.Write(CByte(&H6F)) : w.Write(CByte(8))
                Case "date" : w.Write(CByte(&H28))
                Case "varbinary" : w.Write(CByte(&HA5)) : w.Write(If(c.Plp, &HFFFFUS, 8000US))
                ' Every character column carries this one fixed collation, whereas SQL Server
                ' sends the collation of each column.
                Case Else : w.Write(CByte(&HE7)) : w.Write(If(c.Plp, &HFFFFUS, 8000US)) : w.Write(Collation)
            End Select
            BVarchar(names(i))
        Next
    End Sub

    Private Shared Function DecimalLength(p As Integer) As Integer
        If p <= 9 Then Return 5
        If p <= 19 Then Return 9
        If p <= 28 Then Return 13
        Return 17
    End Function

    ' Values have already been converted to the column's .NET type (or are Nothing).
    Public Sub Row(types As ColType(), values As Object())
        w.Write(CByte(&HD1))
        For i = 0 To types.Length - 1
            Dim c = types(i)
            Dim v = values(i)
            Select Case c.Kind
                Case "int"
                    If v Is Nothing Then w.Write(CByte(0)) : Continue For
                    w.Write(CByte(c.Size))
                    Dim l = CLng(v)
                    Select Case c.Size
                        Case 1 : w.Write(CByte(l))
                        Case 2 : w.Write(CShort(l))
                        Case 4 : w.Write(CInt(l))
                        Case Else : w.Write(l)
                    End Select
                Case "float"
                    If v Is Nothing Then w.Write(CByte(0)) : Continue For
                    w.Write(CByte(c.Size))
                    If c.Size = 4 Then w.Write(CSng(v)) Else w.Write(CDbl(v))
                Case "bit"
                    If v Is Nothing Then w.Write(CByte(0)) : Continue For
                    w.Write(CByte(1)) : w.Write(If(CBool(v), CByte(1), CByte(0)))
                Case "decimal"
                    If v Is Nothing Then w.Write(CByte(0)) : Continue For
                    Dim len = DecimalLength(c.Precision)
                    Dim d = Math.Round(CDec(v), c.Scale, MidpointRounding.AwayFromZero)
                    Dim scaled = BigInteger.Abs(New BigInteger(d * CDec(Math.Pow(10, c.Scale))))
                    Dim mag = scaled.ToByteArray()
                    Dim out(len - 2) As Byte
                    Buffer.BlockCopy(mag, 0, out, 0, Math.Min(mag.Length, out.Length))
                    w.Write(CByte(len)) : w.Write(If(d < 0, CByte(0), CByte(1))) : w.Write(out)
                Case "datetime"
                    If v Is Nothing Then w.Write(CByte(0)) : Continue For
                    Dim dt = CDate(v)
                    Dim days = CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays)
                    Dim ticks = CLng(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3))
                    If ticks >= 25920000 Then days += 1 : ticks = 0
                    w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
                Case "date"
                    If v Is Nothing Then w.Write(CByte(0)) : Continue For
                    Dim days = CInt((CDate(v).Date - DateTime.MinValue).TotalDays)
                    w.Write(CByte(3)) : w.Write(CByte(days And 255)) : w.Write(CByte((days >> 8) And 255)) : w.Write(CByte((days >> 16) And 255))
                Case Else
                    Dim b As Byte() = Nothing
                    If v IsNot Nothing Then b = If(c.Kind = "varbinary", CType(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
                    If c.Plp Then
                        If b Is Nothing Then w.Write(ULong.MaxValue) : Continue For
                        w.Write(CULng(b.Length))
                        If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                        w.Write(0)
                    Else
                        If b Is Nothing Then w.Write(&HFFFFUS) : Continue For
                        w.Write(CUShort(b.Length)) : w.Write(b)
                    End If
            End Select
        Next
    End Sub
End Class

' Reads the client's messages: LOGIN7 fields and RPC parameters.
Public Class TdsReader
    Private ReadOnly b As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte(), Optional start As Integer = 0)
        b = data
        Pos = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= b.Length
        End Get
    End Property

    Public Function U8() As Integer
        Pos += 1 : Return b(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(b, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(b, Pos - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Buffer.BlockCopy(b, Pos, r, 0, n)
        Pos += n
        Return r
    End Function
    Public Function Chars(n As Integer) As String
        Dim t = Encoding.Unicode.GetString(b, Pos, n * 2)
        Pos += n * 2
        Return t
    End Function

    ' Skips the ALL_HEADERS block that starts batches, RPCs and transaction requests.
    Public Sub SkipAllHeaders()
        ' The whole block is skipped, transaction descriptor included, so requests are never tied
        ' to a client transaction, whereas SQL Server reads the descriptor to run the request
        ' inside that transaction.
        If b.Length - Pos >= 4 Then
            Dim total = BitConverter.ToInt32(b, Pos)
            If total >= 4 AndAlso total <= b.Length - Pos Then Pos += total
        End If
    End Sub

    ' LOGIN7: returns the catalog, the user name, the SSPI bytes (or Nothing) and the packet size.
    Public Shared Sub ParseLogin(d As Byte(), ByRef database As String, ByRef user As String, ByRef sspi As Byte(), ByRef packetSize As Integer)
        Dim r As New TdsReader(d)
        packetSize = BitConverter.ToInt32(d, 8)
        Dim field = Function(off As Integer) As String
                        Dim ib = BitConverter.ToUInt16(d, off), cch = BitConverter.ToUInt16(d, off + 2)
                        Return Encoding.Unicode.GetString(d, ib, cch * 2)
                    End Function
        user = field(40)
        database = field(68)
        Dim ibSspi = BitConverter.ToUInt16(d, 78)
        Dim cbSspi As Integer = BitConverter.ToUInt16(d, 80)
        If cbSspi = &HFFFF AndAlso d.Length >= 94 Then cbSspi = BitConverter.ToInt32(d, 90)
        sspi = Nothing
        If cbSspi > 0 Then
            r.Pos = ibSspi
            sspi = r.Take(cbSspi)
        End If
    End Sub

    ' One RPC parameter value with its TYPE_INFO, as a value SQLite can bind.
    Public Function ParamValue() As Object
        Dim t = U8()
        Select Case t
            Case &H1F : Return Nothing                                       ' NULL
            Case &H30 : Return CLng(U8())                                     ' tinyint
            Case &H32 : Return CLng(U8())                                     ' bit
            Case &H34 : Return CLng(BitConverter.ToInt16(Take(2), 0))
            Case &H38 : Return CLng(I32())
            Case &H7F : Return BitConverter.ToInt64(Take(8), 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(Take(4), 0))
            Case &H3E : Return BitConverter.ToDouble(Take(8), 0)
            Case &H3D : Return DateTimeValue(Take(8))
            Case &H3C : Return Money(Take(8))
            Case &H7A : Return Money(Take(4))
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24               ' INTN, BITN, FLTN, MONEYN, DATETIMN, GUID
                U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim v = Take(n)
                Select Case t
                    Case &H26, &H68
                        Select Case n
                            Case 1 : Return CLng(v(0))
                            Case 2 : Return CLng(BitConverter.ToInt16(v, 0))
                            Case 4 : Return CLng(BitConverter.ToInt32(v, 0))
                            Case Else : Return BitConverter.ToInt64(v, 0)
                        End Select
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(v, 0)), BitConverter.ToDouble(v, 0))
                    Case &H6E : Return Money(v)
                    Case &H6F
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2)).ToString("yyyy-MM-dd HH:mm:ss.fff")
                        Return DateTimeValue(v)
                    Case Else : Return New Guid(v).ToString()
                End Select
            Case &H6A, &H6C                                                   ' DECIMALN, NUMERICN
                U8() : U8()
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim sign = U8()
                Dim mag = Take(n - 1)
                Dim bi As New BigInteger(mag.Concat(New Byte() {0}).ToArray())
                ' Decimal and numeric parameters become Double here, so digits beyond Double's
                ' precision are lost, whereas SQL Server keeps the exact value; money parameters
                ' go through Double in the same way.
                Dim d = CDbl(bi) / Math.Pow(10, scale)
                Return If(sign = 0, -d, d)
            Case &H28                                                         ' DATEN
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim v = Take(3)
                Return DateTime.MinValue.AddDays(v(0) + v(1) * 256 + v(2) * 65536).ToString("yyyy-MM-dd")
            Case &H2A, &H29, &H2B                                            ' DATETIME2N, TIMEN, DATETIMEOFFSETN
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim v = Take(n)
                ' For DATETIMEOFFSETN the 2-byte offset at the end is never read, so the text is
                ' the UTC date and time with no offset, whereas SQL Server keeps the offset.
                Dim tlen = n - If(t = &H2A, 3, If(t = &H2B, 5, 0))
                Dim tl As Long = 0
                For i = tlen - 1 To 0 Step -1 : tl = tl * 256 + v(i) : Next
                Dim time = TimeSpan.FromTicks(tl * CLng(Math.Pow(10, 7 - scale)))
                If t = &H29 Then Return time.ToString()
                Dim days = v(tlen) + v(tlen + 1) * 256 + v(tlen + 2) * 65536
                Return DateTime.MinValue.AddDays(days).Add(time).ToString("yyyy-MM-dd HH:mm:ss.fff")
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD                          ' n/var/char, var/binary
                Dim max = U16()
                If t <> &HA5 AndAlso t <> &HAD Then Take(5)
                Dim v As Byte()
                If max = &HFFFF Then
                    v = Plp()
                Else
                    Dim n = U16()
                    If n = &HFFFF Then Return Nothing
                    v = Take(n)
                End If
                If v Is Nothing Then Return Nothing
                Select Case t
                    Case &HE7, &HEF : Return Encoding.Unicode.GetString(v)
                    ' The 5 collation bytes skipped above are ignored, and single-byte text is
                    ' always decoded as Latin-1, whereas SQL Server decodes it with the code page
                    ' of the collation that was sent.
                    Case &HA7, &HAF : Return Encoding.Latin1.GetString(v)
                    Case Else : Return v
                End Select
            Case &H63, &H23, &H22                                             ' ntext, text, image
                Dim max = I32()
                If t <> &H22 Then Take(5)
                Dim n = I32()
                If n = -1 Then Return Nothing
                Dim v = Take(n)
                If t = &H63 Then Return Encoding.Unicode.GetString(v)
                If t = &H23 Then Return Encoding.Latin1.GetString(v)
                Return v
            Case Else
                Throw New NotSupportedException("parameter type 0x" & t.ToString("X2") & " is not supported by the SQL Server stand-in")
        End Select
    End Function

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(Take(8), 0)
        If total = ULong.MaxValue Then Return Nothing
        Dim m As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            m.Write(Take(n), 0, n)
        Loop
        Return m.ToArray()
    End Function

    Private Shared Function DateTimeValue(v As Byte()) As String
        Dim days = BitConverter.ToInt32(v, 0), ticks = BitConverter.ToUInt32(v, 4)
        Return New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3)).ToString("yyyy-MM-dd HH:mm:ss.fff")
    End Function

    Private Shared Function Money(v As Byte()) As Double
        Dim l As Long
        If v.Length = 4 Then l = BitConverter.ToInt32(v, 0) Else l = (CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4)
        Return l / 10000.0
    End Function
End Class

' The server's side of integrated security: an NTLM CHALLENGE, wrapped in SPNEGO when the client
' spoke SPNEGO. Whatever the client answers is accepted.
Public Module Ntlm
    Public Function Challenge(clientToken As Byte()) As Byte()
        Dim raw = clientToken.Length >= 8 AndAlso Encoding.ASCII.GetString(clientToken, 0, 7) = "NTLMSSP"
        Dim negotiate = If(raw, clientToken, FindNtlm(clientToken))
        Dim flags As UInteger = &HE2898205UI
        If negotiate IsNot Nothing AndAlso negotiate.Length >= 16 Then flags = flags Or (BitConverter.ToUInt32(negotiate, 12) And &H30UI)
        Dim msg = ChallengeMessage(flags)
        If raw Then Return msg
        ' NegTokenResp { negState accept-incomplete, supportedMech NTLM, responseToken }
        Dim ntlmOid As Byte() = {&H6, &HA, &H2B, &H6, &H1, &H4, &H1, &H82, &H37, &H2, &H2, &HA}
        Dim seq = Der(&HA0, Der(&HA, {1})).Concat(Der(&HA1, ntlmOid)).Concat(Der(&HA2, Der(&H4, msg))).ToArray()
        Return Der(&HA1, Der(&H30, seq))
    End Function

    Private Function FindNtlm(t As Byte()) As Byte()
        For i = 0 To t.Length - 8
            If t(i) = AscW("N"c) AndAlso Encoding.ASCII.GetString(t, i, 7) = "NTLMSSP" Then Return t.Skip(i).ToArray()
        Next
        Return Nothing
    End Function

    Private Function ChallengeMessage(flags As UInteger) As Byte()
        Dim domain = Encoding.Unicode.GetBytes("WEB01")
        Dim info As New MemoryStream()
        Dim av = Sub(id As Integer, v As Byte())
                     info.Write(BitConverter.GetBytes(CUShort(id)), 0, 2)
                     info.Write(BitConverter.GetBytes(CUShort(v.Length)), 0, 2)
                     info.Write(v, 0, v.Length)
                 End Sub
        av(2, domain)
        av(1, Encoding.Unicode.GetBytes("SQLHOST"))
        av(4, Encoding.Unicode.GetBytes("web01.example"))
        av(3, Encoding.Unicode.GetBytes("sqlhost.web01.example"))
        av(7, BitConverter.GetBytes(DateTime.UtcNow.ToFileTimeUtc()))
        av(0, New Byte() {})
        Dim ti = info.ToArray()
        Dim m As New MemoryStream()
        Dim w As New BinaryWriter(m)
        w.Write(Encoding.ASCII.GetBytes("NTLMSSP" & ChrW(0)))
        w.Write(2)
        w.Write(CUShort(domain.Length)) : w.Write(CUShort(domain.Length)) : w.Write(56)
        w.Write(flags)
        Dim challenge(7) As Byte
        Random.Shared.NextBytes(challenge)
        w.Write(challenge)
        w.Write(0L)
        w.Write(CUShort(ti.Length)) : w.Write(CUShort(ti.Length)) : w.Write(56 + domain.Length)
        w.Write(New Byte() {6, 1, &HB1, &H1D, 0, 0, 0, 15})                 ' version 6.1.7601, NTLM rev 15
        w.Write(domain)
        w.Write(ti)
        Return m.ToArray()
    End Function

    Private Function Der(tag As Byte, content As Byte()) As Byte()
        Dim len As Byte()
        If content.Length < 128 Then
            len = {CByte(content.Length)}
        ElseIf content.Length < 256 Then
            len = {&H81, CByte(content.Length)}
        Else
            len = {&H82, CByte(content.Length >> 8), CByte(content.Length And 255)}
        End If
        Return New Byte() {tag}.Concat(len).Concat(content).ToArray()
    End Function
End Module
