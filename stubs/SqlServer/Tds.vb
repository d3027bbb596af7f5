' Stand-in for SQL Server (part): the TDS 7.4 packets, tokens and data types that Mono's SqlClient
' sends and reads (see shared notes tds.md).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

' A TDS data type: code, length (0xFFFF = PLP "max"), precision/scale and collation.
Public Class TdsTipo
    Public Codigo As Integer
    Public Tamanho As Integer
    Public Precisao As Byte
    Public Escala As Byte
    ''' <summary>
    ''' Every string type starts with the one server collation here, whereas SQL Server describes
    ''' each column with that column's own collation.
    ''' </summary>
    Public Colacao As Byte() = Tds.ColacaoServidor
    ' A NOT NULL column sent in the fixed form (no length byte), which the client reads when the
    ' nullable flag is off (tds.md pitfall 1).
    Public Fixo As Boolean

    Public Sub New(codigo As Integer, Optional tamanho As Integer = 0, Optional precisao As Byte = 0, Optional escala As Byte = 0)
        Me.Codigo = codigo : Me.Tamanho = tamanho : Me.Precisao = precisao : Me.Escala = escala
    End Sub

    Public ReadOnly Property Plp As Boolean
        Get
            Return Tamanho = &HFFFF AndAlso (Codigo = &HE7 OrElse Codigo = &HA7 OrElse Codigo = &HA5)
        End Get
    End Property
End Class

' Reads a message (one or more packets up to EOM) and writes the reply split at the packet size.
Public Class Canal
    Private ReadOnly _rede As NetworkStream
    Public TamanhoPacote As Integer = 4096
    Public ReadOnly Saida As New Escritor

    Public Sub New(rede As NetworkStream)
        _rede = rede
    End Sub

    ' Returns Nothing when the client has closed the socket.
    Public Function Ler(ByRef tipo As Byte, ByRef repor As Boolean) As Byte()
        Dim dados As New MemoryStream
        Dim cab(7) As Byte
        repor = False
        Do
            If Not LerTudo(cab, 8) Then Return Nothing
            tipo = cab(0)
            If (cab(1) And &H8) <> 0 Then repor = True
            Dim n As Integer = cab(2) * 256 + cab(3) - 8
            Dim corpo(Math.Max(n, 0) - 1) As Byte
            If n > 0 AndAlso Not LerTudo(corpo, n) Then Return Nothing
            dados.Write(corpo, 0, corpo.Length)
            If (cab(1) And &H1) <> 0 Then Exit Do
        Loop
        Return dados.ToArray()
    End Function

    Private Function LerTudo(b As Byte(), n As Integer) As Boolean
        Dim lido As Integer = 0
        While lido < n
            Dim r As Integer = _rede.Read(b, lido, n - lido)
            If r <= 0 Then Return False
            lido += r
        End While
        Return True
    End Function

    ' Sends full packets of what is buffered; with final, also the rest as the last packet.
    Public Sub Enviar(final As Boolean)
        Dim dados As Byte() = Saida.Buf.ToArray()
        Dim carga As Integer = TamanhoPacote - 8
        Dim pos As Integer = 0
        While dados.Length - pos > carga OrElse (final AndAlso pos <= dados.Length)
            Dim n As Integer = Math.Min(carga, dados.Length - pos)
            Dim ultimo As Boolean = final AndAlso pos + n = dados.Length
            ' The SPID bytes of the header are always 0 in this stub, whereas SQL Server puts the
            ' session's SPID in the packets it sends.
            Dim cab As Byte() = {4, If(ultimo, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, 1, 0}
            _rede.Write(cab, 0, 8)
            _rede.Write(dados, pos, n)
            pos += n
            If ultimo Then Exit While
        End While
        Saida.Buf.SetLength(0)
        If pos < dados.Length Then Saida.Buf.Write(dados, pos, dados.Length - pos)
    End Sub
End Class

' Little-endian writer for tokens.
Public Class Escritor
    Public ReadOnly Buf As New MemoryStream

    Public Sub B(v As Integer)
        Buf.WriteByte(CByte(v And 255))
    End Sub
    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub Bytes(v As Byte())
        Buf.Write(v, 0, v.Length)
    End Sub
    Public Sub BVarchar(s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarchar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    ' Token with a u16 length before its body.
    Public Sub ComTamanho(token As Integer, corpo As Escritor)
        B(token) : U16(CInt(corpo.Buf.Length)) : Bytes(corpo.Buf.ToArray())
    End Sub
End Class

' Little-endian reader over a message.
Public Class Leitor
    Public ReadOnly Dados As Byte()
    Public Pos As Integer

    Public Sub New(dados As Byte(), Optional pos As Integer = 0)
        Me.Dados = dados : Me.Pos = pos
    End Sub
    Public ReadOnly Property Fim As Boolean
        Get
            Return Pos >= Dados.Length
        End Get
    End Property
    Public Function B() As Integer
        Pos += 1 : Return Dados(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Dados, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Dados, Pos - 4)
    End Function
    Public Function I64() As Long
        Pos += 8 : Return BitConverter.ToInt64(Dados, Pos - 8)
    End Function
    Public Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(Dados, Pos, r, 0, n) : Pos += n
        Return r
    End Function
    Public Function Texto(caracteres As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(caracteres * 2))
    End Function
End Class

Public Module Tds
    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, sort 52, code page 1252.
    Public ReadOnly ColacaoServidor As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public ReadOnly Cp1252 As Encoding = Encoding.GetEncoding(1252)
    Private ReadOnly Base1900 As New DateTime(1900, 1, 1)

    ' DONE status bits and current-command codes.
    Public Const DoneMais As Integer = &H1, DoneErro As Integer = &H2, DoneContagem As Integer = &H10
    Public Const CmdSelect As Integer = &HC1, CmdInsert As Integer = &HC3, CmdDelete As Integer = &HC4, CmdUpdate As Integer = &HC5

    ' ---- Server tokens ----

    Public Sub EnvChange(w As Escritor, tipo As Integer, novo As Byte(), antigo As Byte())
        Dim c As New Escritor
        c.B(tipo) : c.B(novo.Length) : c.Bytes(novo) : c.B(antigo.Length) : c.Bytes(antigo)
        w.ComTamanho(&HE3, c)
    End Sub

    Public Sub EnvChangeTexto(w As Escritor, tipo As Integer, novo As String, antigo As String)
        Dim c As New Escritor
        c.B(tipo) : c.BVarchar(novo) : c.BVarchar(antigo)
        w.ComTamanho(&HE3, c)
    End Sub

    Public Sub LoginAck(w As Escritor)
        Dim c As New Escritor
        ' The interface, TDS version and program version bytes are fixed here, whatever the
        ' client's LOGIN7 asked for. SQL Server answers with the TDS version it agreed with the
        ' client and with its own build.
        c.B(1) : c.Bytes(New Byte() {&H74, 0, 0, &H4}) : c.BVarchar("Microsoft SQL Server")
        c.Bytes(New Byte() {&HB, 0, &HC, &H38})
        w.ComTamanho(&HAD, c)
    End Sub

    Public Sub Done(w As Escritor, token As Integer, estado As Integer, comando As Integer, linhas As Long)
        w.B(token) : w.U16(estado) : w.U16(comando) : w.I64(linhas)
    End Sub

    ' ERROR (0xAA) or INFO (0xAB).
    Public Sub Erro(w As Escritor, numero As Integer, classe As Integer, mensagem As String, Optional procedimento As String = "", Optional info As Boolean = False)
        Dim c As New Escritor
        c.I32(numero) : c.B(1) : c.B(classe) : c.USVarchar(mensagem)
        ' State and line number are always 1 and the server name is the machine's name in this
        ' stub. SQL Server sends the error's own state, the batch line it came from and its
        ' instance name.
        c.BVarchar(Environment.MachineName) : c.BVarchar(procedimento) : c.I32(1)
        w.ComTamanho(If(info, &HAB, &HAA), c)
    End Sub

    Public Sub ReturnStatus(w As Escritor, v As Integer)
        w.B(&H79) : w.I32(v)
    End Sub

    Public Sub ReturnValue(w As Escritor, ordinal As Integer, nome As String, t As TdsTipo, valor As Object)
        w.B(&HAC) : w.U16(ordinal) : w.BVarchar(nome) : w.B(1) : w.I32(0) : w.U16(1)
        EscreverTipo(w, t) : EscreverValor(w, t, valor)
    End Sub

    ' ---- Types: TYPE_INFO and values ----

    ' The TDS type for a MariaDB column of this .NET type (size in characters or bytes).
    Public Function TipoDaColuna(tipo As Type, tamanho As Integer, precisao As Integer, escala As Integer) As TdsTipo
        Select Case Type.GetTypeCode(tipo)
            Case TypeCode.Boolean : Return New TdsTipo(&H68, 1)
            Case TypeCode.Byte : Return New TdsTipo(&H26, 1)
            Case TypeCode.SByte, TypeCode.Int16 : Return New TdsTipo(&H26, 2)
            Case TypeCode.UInt16, TypeCode.Int32 : Return New TdsTipo(&H26, 4)
            Case TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64 : Return New TdsTipo(&H26, 8)
            Case TypeCode.Single : Return New TdsTipo(&H6D, 4)
            Case TypeCode.Double : Return New TdsTipo(&H6D, 8)
            Case TypeCode.Decimal
                Dim p As Integer = Math.Min(Math.Max(precisao, 1), 38)
                Return New TdsTipo(&H6A, 17, CByte(p), CByte(Math.Min(Math.Max(escala, 0), Math.Min(p, 28))))
            Case TypeCode.DateTime : Return New TdsTipo(&H6F, 8)
        End Select
        If tipo Is GetType(Guid) Then Return New TdsTipo(&H24, 16)
        If tipo Is GetType(Byte()) Then Return New TdsTipo(&HA5, If(tamanho > 0 AndAlso tamanho <= 8000, tamanho, &HFFFF))
        Return New TdsTipo(&HE7, If(tamanho > 0 AndAlso tamanho <= 4000, tamanho * 2, &HFFFF))
    End Function

    ' The fixed (NOT NULL) form of a nullable type code, or 0 when it has none.
    Public Function CodigoFixo(t As TdsTipo) As Integer
        Select Case t.Codigo
            Case &H26 : Return If(t.Tamanho = 1, &H30, If(t.Tamanho = 2, &H34, If(t.Tamanho = 4, &H38, &H7F)))
            Case &H68 : Return &H32
            Case &H6D : Return If(t.Tamanho = 4, &H3B, &H3E)
            Case &H6E : Return If(t.Tamanho = 4, &H7A, &H3C)
            Case &H6F : Return If(t.Tamanho = 4, &H3A, &H3D)
        End Select
        Return 0
    End Function

    Public Sub EscreverTipo(w As Escritor, t As TdsTipo)
        If t.Fixo Then w.B(CodigoFixo(t)) : Return
        w.B(t.Codigo)
        Select Case t.Codigo
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : w.B(t.Tamanho)
            Case &H6A, &H6C : w.B(t.Tamanho) : w.B(t.Precisao) : w.B(t.Escala)
            Case &H28
            Case &HE7, &HEF, &HA7, &HAF : w.U16(t.Tamanho) : w.Bytes(t.Colacao)
            Case &HA5, &HAD : w.U16(t.Tamanho)
        End Select
    End Sub

    Public Sub EscreverValor(w As Escritor, t As TdsTipo, v As Object)
        Dim nulo As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
        ' Dates before datetime's range (MariaDB's zero dates) go as NULL.
        If Not nulo AndAlso TypeOf v Is DateTime AndAlso CDate(v).Year < 1753 AndAlso t.Codigo = &H6F Then nulo = True
        ' MariaDB user variables come back as text or binary strings: bring them to the declared type.
        If Not nulo AndAlso TypeOf v Is Byte() AndAlso t.Codigo <> &HA5 AndAlso t.Codigo <> &HAD Then v = Encoding.UTF8.GetString(CType(v, Byte()))
        If Not nulo AndAlso TypeOf v Is String AndAlso t.Codigo = &H68 Then v = CStr(v).Trim() <> "0" AndAlso Not CStr(v).Trim().Equals("false", StringComparison.OrdinalIgnoreCase)
        Dim inv As IFormatProvider = Globalization.CultureInfo.InvariantCulture
        Select Case t.Codigo
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                If nulo Then
                    If t.Plp Then w.I64(-1) Else w.U16(&HFFFF)
                    Return
                End If
                Dim dados As Byte()
                If TypeOf v Is Byte() Then
                    dados = CType(v, Byte())
                ElseIf TypeOf v Is DateTime Then
                    dados = If(t.Codigo = &HE7 OrElse t.Codigo = &HEF, Encoding.Unicode, Cp1252).GetBytes(CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", inv))
                Else
                    dados = If(t.Codigo = &HE7 OrElse t.Codigo = &HEF, Encoding.Unicode, Cp1252).GetBytes(Convert.ToString(v, inv))
                End If
                If t.Plp Then
                    w.I64(dados.Length)
                    If dados.Length > 0 Then w.I32(dados.Length) : w.Bytes(dados)
                    w.I32(0)
                Else
                    w.U16(dados.Length) : w.Bytes(dados)
                End If
                Return
        End Select
        If nulo AndAlso Not t.Fixo Then w.B(0) : Return
        ' A NOT NULL column (fixed wire form) cannot carry NULL: its zero goes instead.
        If nulo Then v = If(t.Codigo = &H6F, CObj(Base1900), 0)
        ' The length byte, which the fixed forms do not have.
        If Not t.Fixo Then w.B(If(t.Codigo = &H68, 1, If(t.Codigo = &H6A OrElse t.Codigo = &H6C, 17, If(t.Codigo = &H28, 3, t.Tamanho))))
        Select Case t.Codigo
            Case &H26
                Dim n As Long = Convert.ToInt64(v, inv)
                For i As Integer = 0 To t.Tamanho - 1
                    w.B(CInt((n >> (8 * i)) And 255))
                Next
            Case &H68 : w.B(If(Convert.ToBoolean(v, inv), 1, 0))
            Case &H6D
                If t.Tamanho = 4 Then w.Bytes(BitConverter.GetBytes(Convert.ToSingle(v, inv))) Else w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v, inv)))
            Case &H6E
                Dim n As Long = CLng(Math.Round(Convert.ToDecimal(v, inv) * 10000D))
                If t.Tamanho = 4 Then w.I32(CInt(n)) Else w.I32(CInt(n >> 32)) : w.I32(CInt(n << 32 >> 32))
            Case &H6F
                Dim d As DateTime = Convert.ToDateTime(v, inv)
                Dim dias As Integer = CInt((d.Date - Base1900).TotalDays)
                If t.Tamanho = 4 Then
                    w.U16(dias) : w.U16(CInt(Math.Round(d.TimeOfDay.TotalMinutes)))
                Else
                    Dim tiques As Long = CLng(Math.Round(d.TimeOfDay.Ticks / 10000.0 * 0.3))
                    If tiques >= 25920000 Then dias += 1 : tiques = 0
                    w.I32(dias) : w.I32(CInt(tiques))
                End If
            Case &H6A, &H6C
                Dim d As Decimal = Math.Round(Convert.ToDecimal(v, inv), t.Escala)
                ' The unsigned integer value x 10^scale, in 16 bytes.
                Dim inteiro As Decimal = Math.Abs(d)
                For i As Integer = 1 To t.Escala
                    inteiro *= 10D
                Next
                Dim bits As Integer() = Decimal.GetBits(Decimal.Truncate(inteiro))
                w.B(If(d < 0, 0, 1))
                w.I32(bits(0)) : w.I32(bits(1)) : w.I32(bits(2)) : w.I32(0)
            Case &H28
                Dim dias As Integer = CInt((Convert.ToDateTime(v, inv).Date - DateTime.MinValue).TotalDays)
                w.B(dias) : w.B(dias >> 8) : w.B(dias >> 16)
            Case &H24
                Dim g As Guid = If(TypeOf v Is Guid, CType(v, Guid), New Guid(Convert.ToString(v)))
                w.Bytes(g.ToByteArray())
        End Select
    End Sub

    ' Reads a parameter's TYPE_INFO (RPC).
    Public Function LerTipo(r As Leitor) As TdsTipo
        Dim codigo As Integer = r.B()
        Select Case codigo
            ' Fixed-length types become their nullable forms.
            Case &H30 : Return New TdsTipo(&H26, 1)
            Case &H34 : Return New TdsTipo(&H26, 2)
            Case &H38 : Return New TdsTipo(&H26, 4)
            Case &H7F : Return New TdsTipo(&H26, 8)
            Case &H32 : Return New TdsTipo(&H68, 1)
            Case &H3B : Return New TdsTipo(&H6D, 4)
            Case &H3E : Return New TdsTipo(&H6D, 8)
            Case &H7A : Return New TdsTipo(&H6E, 4)
            Case &H3C : Return New TdsTipo(&H6E, 8)
            Case &H3A : Return New TdsTipo(&H6F, 4)
            Case &H3D : Return New TdsTipo(&H6F, 8)
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : Return New TdsTipo(codigo, r.B())
            Case &H6A, &H6C
                Dim t As New TdsTipo(codigo, r.B()) : t.Precisao = CByte(r.B()) : t.Escala = CByte(r.B())
                Return t
            Case &H28 : Return New TdsTipo(codigo)
            Case &HE7, &HEF, &HA7, &HAF
                Dim t As New TdsTipo(codigo, r.U16()) : t.Colacao = r.Bytes(5)
                Return t
            Case &HA5, &HAD : Return New TdsTipo(codigo, r.U16())
            Case &H63, &H23
                Dim t As New TdsTipo(codigo, r.I32()) : t.Colacao = r.Bytes(5)
                Return t
            Case &H22 : Return New TdsTipo(codigo, r.I32())
        End Select
        ' Any other TYPE_INFO is refused here with NotSupportedException, among them datetime2,
        ' time, datetimeoffset, sql_variant and table-valued parameters. SQL Server accepts all of
        ' these in an RPC.
        Throw New NotSupportedException("Tipo TDS 0x" & codigo.ToString("X2") & " não suportado")
    End Function

    ' Reads a parameter's value as the .NET value MySqlConnector takes (DBNull for NULL).
    Public Function LerValor(r As Leitor, t As TdsTipo) As Object
        Select Case t.Codigo
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim dados As Byte()
                If t.Tamanho = &HFFFF Then
                    Dim total As Long = r.I64()
                    If total = -1 Then Return DBNull.Value
                    Dim m As New MemoryStream
                    Do
                        Dim n As Integer = r.I32()
                        If n = 0 Then Exit Do
                        m.Write(r.Dados, r.Pos, n) : r.Pos += n
                    Loop
                    dados = m.ToArray()
                Else
                    Dim n As Integer = r.U16()
                    If n = &HFFFF Then Return DBNull.Value
                    dados = r.Bytes(n)
                End If
                Return Bytes(t, dados)
            Case &H63, &H23, &H22
                Dim n As Integer = r.I32()
                If n = -1 Then Return DBNull.Value
                Return Bytes(t, r.Bytes(n))
        End Select
        Dim tam As Integer = r.B()
        If tam = 0 Then Return DBNull.Value
        Select Case t.Codigo
            Case &H26
                Dim n As Long = 0
                For i As Integer = 0 To tam - 1
                    n = n Or (CLng(r.B()) << (8 * i))
                Next
                Select Case tam
                    Case 1 : Return CByte(n)
                    Case 2 : Return CShort(If(n > 32767, n - 65536, n))
                    Case 4 : Return CInt(If(n > Integer.MaxValue, n - 4294967296L, n))
                    Case Else : Return n
                End Select
            Case &H68 : Return r.B() <> 0
            Case &H6D
                If tam = 4 Then Return CDbl(BitConverter.ToSingle(r.Bytes(4), 0))
                Return BitConverter.ToDouble(r.Bytes(8), 0)
            Case &H6E
                If tam = 4 Then Return r.I32() / 10000D
                Dim alto As Long = r.I32(), baixo As Long = CLng(r.I32()) And &HFFFFFFFFL
                Return ((alto << 32) Or baixo) / 10000D
            Case &H6F
                If tam = 4 Then
                    Dim dias As Integer = r.U16()
                    Return Base1900.AddDays(dias).AddMinutes(r.U16())
                End If
                Dim d As Integer = r.I32(), tiques As Long = CLng(r.I32()) And &HFFFFFFFFL
                Return Base1900.AddDays(d).AddMilliseconds(Math.Round(tiques * 10 / 3.0))
            Case &H6A, &H6C
                Dim positivo As Boolean = r.B() = 1
                Dim b As Byte() = r.Bytes(tam - 1)
                Dim p(15) As Byte
                Array.Copy(b, p, b.Length)
                Return New Decimal(BitConverter.ToInt32(p, 0), BitConverter.ToInt32(p, 4), BitConverter.ToInt32(p, 8), Not positivo, t.Escala)
            Case &H28
                Dim b As Byte() = r.Bytes(3)
                Return DateTime.MinValue.AddDays(CInt(b(0)) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case &H24 : Return New Guid(r.Bytes(16))
        End Select
        Throw New NotSupportedException("Tipo TDS 0x" & t.Codigo.ToString("X2"))
    End Function

    Private Function Bytes(t As TdsTipo, dados As Byte()) As Object
        Select Case t.Codigo
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(dados)
            Case &HA7, &HAF, &H23 : Return Cp1252.GetString(dados)
        End Select
        Return dados
    End Function

    ' The type a RETURNVALUE is sent back with: the one the client declared (text/ntext/image as "max").
    Public Function TipoDeSaida(t As TdsTipo) As TdsTipo
        Select Case t.Codigo
            Case &H63 : Return New TdsTipo(&HE7, &HFFFF)
            Case &H23 : Return New TdsTipo(&HA7, &HFFFF)
            Case &H22 : Return New TdsTipo(&HA5, &HFFFF)
            Case &H6A, &H6C : Return New TdsTipo(t.Codigo, 17, t.Precisao, t.Escala)
        End Select
        Return t
    End Function
End Module
