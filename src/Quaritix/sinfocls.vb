' Supplies WinForms building blocks: a list item carrying an ID object, a column header configured
' from a BibliotecaRow, a single-column sort comparer, a label that reformats numeric text, and a
' search combo. QuaritixComboBox lets the user type text and press F2. It then builds a
' parameterised WHERE from two field definitions plus an optional extra filter and appends it to
' pSelectSQL. The query runs over pLigacao and each row becomes a ListaElemento holding a key
' (column 0) and a text (column 1). pLigacao, pSelectSQL, pCampo1 and pCampo2 must be set before
' mPreencheLista or mValido are called.
Imports System.Data.SqlClient
Imports SortOrder = System.Windows.Forms.SortOrder
Imports seguros.BD
Namespace Quaritix
''' <summary>
''' ListViewItem that carries an arbitrary ID object next to its text. The ID is set only in the
''' constructor.
''' </summary>
Public Class ListViewElemento
    Inherits System.Windows.Forms.ListViewItem
    Private IDs As Object
    Public Sub New(ByVal IDsAux As Object, ByVal TextAux As String)
        Me.IDs = IDsAux

        Me.Text = TextAux
    End Sub
    Public ReadOnly Property pIDs() As Object
        Get
            Return Me.IDs
        End Get
    End Property
End Class
Public Class ColunaListView
    Inherits System.Windows.Forms.ColumnHeader
    Private _brDefinicoes As dsApoio.BibliotecaRow

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Goes through pDefinicoesCampo so header text, alignment and width are applied at once. The
    ''' row must not be Nothing, since the setter reads its fields.
    ''' </summary>
    Public Sub New(ByVal brDefinicoesAux As dsApoio.BibliotecaRow)
        MyBase.New()
        Me.pDefinicoesCampo = brDefinicoesAux
    End Sub

    Public Property pDefinicoesCampo() As dsApoio.BibliotecaRow
        Get
            Return Me._brDefinicoes
        End Get
        Set(ByVal Value As dsApoio.BibliotecaRow)
            Me._brDefinicoes = Value

            Me.Text = Me._brDefinicoes.nome
            Me.TextAlign = Me._brDefinicoes.alinhamento

            Me.Width = Me._brDefinicoes.tamanho
        End Set
    End Property
End Class
Friend Class ListViewItemComparer
    Implements IComparer

    Private _itColuna As Integer
    Private _soOrdem As SortOrder

    ''' <summary>
    ''' The order is passed ByRef and flipped for the caller: None or Descending become Ascending,
    ''' and Ascending becomes Descending. The caller's variable therefore holds the new order, so
    ''' repeated clicks on a column alternate.
    ''' </summary>
    Public Sub New(ByVal itColunaAux As Integer, ByRef soOrdemAux As SortOrder)
        Me._itColuna = itColunaAux
        If soOrdemAux = SortOrder.None Or soOrdemAux = SortOrder.Descending Then
            soOrdemAux = SortOrder.Ascending
        Else
            soOrdemAux = SortOrder.Descending
        End If
        Me._soOrdem = soOrdemAux
    End Sub
    ''' <summary>
    ''' Compares only the text of the chosen subitem, case-insensitively, and multiplies by +1 or -1
    ''' for the direction. Because the comparison is textual, "10" sorts before "9".
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim blVal As Integer
        Dim ValorX As String = CType(x, System.Windows.Forms.ListViewItem).SubItems(Me._itColuna).Text
        Dim ValorY As String = CType(y, System.Windows.Forms.ListViewItem).SubItems(Me._itColuna).Text

        Select Case Me._soOrdem
            Case SortOrder.Ascending
                blVal = 1
            Case SortOrder.Descending
                blVal = -1
            Case SortOrder.None
                blVal = 0
        End Select

        Return String.Compare(ValorX, ValorY, True) * blVal

    End Function

End Class
Public Class QuaritixLabel
    Inherits Windows.Forms.Label

    ''' <summary>
    ''' "N" is the default format string, applied through VB Format after a numeric conversion.
    ''' </summary>
    Private _stFormato As String = "N"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property pFormato() As String
        Get
            Return Me._stFormato
        End Get
        Set(ByVal Value As String)
            Me._stFormato = Value
        End Set
    End Property
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' formatar writes MyBase.Text directly, so reformatting does not re-enter this setter.
            MyBase.Text = Value
            Me.formatar()
        End Set
    End Property

    Private Sub formatar()
        ' Blank text or an empty format leaves the text exactly as assigned.
        If Me.Text.Trim = "" Or Me._stFormato = "" Then
            Exit Sub
        End If

        Try
            ' CDbl follows the current culture. When conversion or formatting fails, the text
            ' stays as assigned. For example, under a culture with comma grouping and point
            ' decimals, "1234.5" with "N" becomes "1,234.50".
            Dim dbValue As Double = CDbl(Me.Text)

            MyBase.Text = Format(dbValue, Me._stFormato)
        Catch exx As Exception
            'Maquina não entende a configuracao regional!!
        End Try
    End Sub
    ''' <summary>
    ''' Formatting is applied again when focus leaves the label.
    ''' </summary>
    Private Sub QuaritixLabel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Me.formatar()
    End Sub
End Class

Public Class QuaritixComboBox
    Inherits System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Tooltip always mirrors the full current text, so long entries stay readable. It is refreshed
    ''' on text and selection changes.
    ''' </summary>
    Private _ttInfo As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Campo1 is matched against column 0 (the key) and Campo2 against the displayed text and ORDER
    ''' BY field. blTipoInteiro picks a numeric "=" test instead of a LIKE parameter.
    ''' </summary>
    Private _ceCampo1 As _srCamposEstructura
    Private _ceCampo2 As _srCamposEstructura
    Private _stSelectSQL As String = ""
    Private _lgLigacao As BD.Ligacao
    Private _ojValorInicialCampo1 As Object
    Private _ojValorInicialCampo2 As Object
    ''' <summary>
    ''' Column width passed to each ListaElemento for padding the key before the text.
    ''' </summary>
    Private _itTamanhoMostrarCampo1 As Integer = 4
    Private _stWhereSQLAdicional As String = ""
    Private _blPodeSerNulo As Boolean = False
    Private _blMostrarSoCampo2 As Boolean = False
    Private _lsParametros As New List(Of SqlParameter)

    ''' <summary>
    ''' Placeholder shown when there is nothing to list. If the box still shows it when a search
    ''' starts, fazWhere treats it as "%" (match everything).
    ''' </summary>
    Private Const _stFraseVazia As String = "Escreva o que pretende procurar e pressione F2"
    ''' <summary>
    ''' Text of the empty entry added first when the combo may be null.
    ''' </summary>
    Private Const _stFraseNula As String = ""
    Private Const _kcTeclaPesquisa As System.Windows.Forms.Keys = Windows.Forms.Keys.F2

    Public Shadows Event preencheu()
    Public Shadows Event limpou(ByVal sender As Object)

    Public Structure _srCamposEstructura
        Public stCampoSQL As String
        Public blTipoInteiro As Boolean
    End Structure

    Public Sub New()
        MyBase.New()

        Me.MaxLength = 255
    End Sub

    Public Property pValorInicialCampo1() As Object
        Get
            Return Me._ojValorInicialCampo1
        End Get
        Set(ByVal Value As Object)
            Me._ojValorInicialCampo1 = Value
        End Set
    End Property
    Public Property pValorInicialCampo2() As Object
        Get
            Return Me._ojValorInicialCampo2
        End Get
        Set(ByVal Value As Object)
            Me._ojValorInicialCampo2 = Value
        End Set
    End Property

    Public Property pCampo1() As _srCamposEstructura
        Get
            Return Me._ceCampo1
        End Get
        Set(ByVal Value As _srCamposEstructura)
            Me._ceCampo1 = Value
        End Set
    End Property
    Public Property pCampo2() As _srCamposEstructura
        Get
            Return Me._ceCampo2
        End Get
        Set(ByVal Value As _srCamposEstructura)
            Me._ceCampo2 = Value
        End Set
    End Property
    Public Property pTamanhoCampo() As Integer
        Get
            Return Me._itTamanhoMostrarCampo1
        End Get
        Set(ByVal Value As Integer)
            Me._itTamanhoMostrarCampo1 = Value
        End Set
    End Property
    Public Property pSelectSQL() As String
        Get
            Return Me._stSelectSQL
        End Get
        Set(ByVal Value As String)
            ' A trailing space is appended so the WHERE clause can be concatenated directly.
            ' pWhereSQL returns its value trimmed.
            Me._stSelectSQL = Value & " "
        End Set
    End Property
    Public Property pWhereSQL() As String
        Get
            Return Me._stWhereSQLAdicional.Trim
        End Get
        Set(ByVal Value As String)
            Me._stWhereSQLAdicional = Value & " "
        End Set
    End Property
    Public Property pLigacao() As BD.Ligacao
        Get
            Return Me._lgLigacao
        End Get
        Set(ByVal Value As BD.Ligacao)
            Me._lgLigacao = Value
        End Set
    End Property
    Public Property pPodeSerNulo() As Boolean
        Get
            Return Me._blPodeSerNulo
        End Get
        Set(ByVal Value As Boolean)
            Me._blPodeSerNulo = Value
        End Set
    End Property
    Public Property pMostraSoCampo2() As Boolean
        Get
            Return Me._blMostrarSoCampo2
        End Get
        Set(ByVal Value As Boolean)
            Me._blMostrarSoCampo2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds the placeholder with a Nothing key, selects it and raises preencheu. It does not clear
    ''' the list, so callers clear first.
    ''' </summary>
    Private Sub preencheVazio()
        Me.Items.Add(New ListaElemento(Nothing, _stFraseVazia))
        Me.SelectedIndex = 0
        RaiseEvent preencheu()
    End Sub
    ''' <summary>
    ''' Returns Nothing for an integer field whose text is not numeric, so criarWhere skips that
    ''' field.
    ''' </summary>
    Private Function verificaTextoTipo(ByVal ojValorAux As Object, ByVal blInteiroAux As Boolean) As Object
        Dim ojValor As Object = ojValorAux

        If blInteiroAux Then
            If Not IsNumeric(ojValorAux) Then ojValor = Nothing
        End If

        Return ojValor
    End Function
    Private Sub criarWhere(ByVal ojValorAux As Object, ByVal ceCampoAux As _srCamposEstructura, ByRef stWhereAux As String)
        If ojValorAux Is Nothing Or ojValorAux Is System.DBNull.Value Then Exit Sub

        If stWhereAux <> "" Then
            stWhereAux &= "OR "
        Else
            stWhereAux = "WHERE ("
        End If

        stWhereAux &= ceCampoAux.stCampoSQL & " "
        If ceCampoAux.blTipoInteiro Then
            stWhereAux &= "= " & CDec(ojValorAux).ToString(System.Globalization.CultureInfo.InvariantCulture) & " "
        Else
            Dim stParametro As String = "@p" & CStr(Me._lsParametros.Count)
            Me._lsParametros.Add(New SqlParameter(stParametro, "%" & Replace(CStr(ojValorAux), " ", "%") & "%"))
            stWhereAux &= "LIKE " & stParametro & " "
        End If
    End Sub

    ''' <summary>
    ''' The same typed text is tried against both fields, and a given key against the first, joined
    ''' by OR. Any extra filter is ANDed outside the parentheses. An empty string is returned when neither field can take the text,
    ''' for example when both are integer fields and the text is not numeric.
    ''' </summary>
    Private Function fazWhere(Optional ByVal ojChaveAux As Object = Nothing) As String
        Dim stWhere As String = ""
        Dim ojValor1 As Object = Me.Text
        Dim ojValor2 As Object = Me.Text

        Me._lsParametros.Clear()

        If CStr(ojValor1) = _stFraseVazia Then ojValor1 = "%"
        If CStr(ojValor2) = _stFraseVazia Then ojValor2 = "%"

        ojValor1 = verificaTextoTipo(ojValor1, Me._ceCampo1.blTipoInteiro)
        ojValor2 = verificaTextoTipo(ojValor2, Me._ceCampo2.blTipoInteiro)
        ' Example with Campo1 integer "id", Campo2 text "nome", text "12" and extra filter "ativo
        ' = 1". The result is "WHERE (id = 12 OR nome LIKE @p0 ) AND ativo = 1  " with @p0 =
        ' "%12%".
        If Not (ojValor1 Is Nothing And ojValor2 Is Nothing And ojChaveAux Is Nothing) Then
            criarWhere(ojValor1, Me._ceCampo1, stWhere)
            criarWhere(ojValor2, Me._ceCampo2, stWhere)
            criarWhere(ojChaveAux, Me._ceCampo1, stWhere)
            stWhere &= ") "
            If Me._stWhereSQLAdicional.Trim <> "" Then
                stWhere &= "AND " & Me._stWhereSQLAdicional & " "
            End If
        End If

        Return stWhere
    End Function

    ''' <summary>
    ''' Column 0 of each row becomes the key and column 1 the text, so pSelectSQL must list them in
    ''' that order. Items are appended, never cleared here.
    ''' </summary>
    Private Sub preencherLista()
        Dim stOrder As String = "ORDER BY " & Me._ceCampo2.stCampoSQL
        Dim stWhere As String
        Dim srCmd As SqlCommand
        Dim srRs As SqlDataReader
        Dim loConsulta As BD.Consultar
        Dim blVazia As Boolean
        Dim loItem As ListaElemento

        ' The DropDownList branch does not call fazWhere, so this clear keeps parameters from an
        ' earlier build out of its command.
        Me._lsParametros.Clear()

        ' Editable combos search by the typed text. DropDownList combos load every row allowed by
        ' the extra filter.
        If Me.DropDownStyle <> System.Windows.Forms.ComboBoxStyle.DropDownList Then
            stWhere = fazWhere()
            If stWhere = "" Then
                Me.preencheVazio()
                Exit Sub
            End If
        Else
            If Me._stWhereSQLAdicional.Trim <> "" Then
                stWhere = " WHERE " & Me._stWhereSQLAdicional & " "
            End If
        End If

        srCmd = New SqlCommand(_stSelectSQL & stWhere & stOrder, pLigacao.conexao)
        srCmd.Parameters.AddRange(Me._lsParametros.ToArray)

        ' If the connection cannot be opened, the method returns silently and the list stays as it
        ' was.
        If Not Me.pLigacao.abrir Then Exit Sub

        loConsulta = New BD.Consultar

        ' The connection is closed before the error is shown.
        If Not loConsulta.executarReader(srRs, srCmd) Then
            Me.pLigacao.fechar()
            loConsulta.mostraErro(True)
            Exit Sub
        End If

        blVazia = True

        Do While srRs.Read()
            blVazia = False

            loItem = New ListaElemento(srRs(0), srRs(1), Me._blMostrarSoCampo2)
            loItem.pTamanhoCampo = Me._itTamanhoMostrarCampo1
            Me.Items.Add(loItem)
        Loop

        srRs.Close()
        Me.pLigacao.fechar()

        ' An editable, non-nullable combo that found nothing falls back to the placeholder.
        ' Otherwise an editable combo opens its dropdown and raises preencheu. DropDownList combos
        ' raise nothing here.
        If blVazia And Not Me._blPodeSerNulo And Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then
            Me.preencheVazio()
        Else
            If Me.DropDownStyle <> ComboBoxStyle.DropDownList Then
                Me.DroppedDown = True
                RaiseEvent preencheu()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects the first item whose key equals pValorInicialCampo1 and reports whether one was
    ''' found. Integer keys compare through CStr. Text keys compare upper-cased, with only the
    ''' initial value trimmed. With no match and a nullable combo, index 0 (the empty entry) is
    ''' selected.
    ''' </summary>
    Private Function procurarElemento() As Boolean
        Dim blEncontrado As Boolean = False
        Dim itCont As Integer = 0
        Dim loLista As ListaElemento
        Dim ojValorLista As Object, ojValorControlo As Object

        Me.SelectedIndex = -1

        Do While Not blEncontrado And itCont <= Me.Items.Count - 1
            loLista = CType(Me.Items(itCont), ListaElemento)

            If Me._ceCampo1.blTipoInteiro Then
                ojValorLista = loLista.pValor1
                ojValorControlo = Me._ojValorInicialCampo1
            Else
                ojValorLista = CType(loLista.pValor1, String)
                If Not ojValorLista Is System.DBNull.Value And Not ojValorLista Is Nothing Then ojValorLista = CType(ojValorLista, String).ToUpper
                If Not Me._ojValorInicialCampo1 Is System.DBNull.Value And Not Me._ojValorInicialCampo1 Is Nothing Then ojValorControlo = CType(Me._ojValorInicialCampo1, String).Trim.ToUpper
            End If

            If CStr(ojValorLista) = CStr(ojValorControlo) Then
                blEncontrado = True
                Me.SelectedIndex = itCont
            End If
            itCont += 1
        Loop

        If Me.SelectedIndex = -1 And Me._blPodeSerNulo Then Me.SelectedIndex = 0

        Return blEncontrado
    End Function

    ''' <summary>
    ''' Clears the remembered initial values, optionally the items too, and raises limpou so
    ''' listeners can react.
    ''' </summary>
    Public Sub mLimpar(Optional ByVal blApagaItemsAux As Boolean = True)
        If blApagaItemsAux Then Me.Items.Clear()
        Me._ojValorInicialCampo1 = Nothing
        Me._ojValorInicialCampo2 = Nothing

        RaiseEvent limpou(Me)
    End Sub
    ''' <summary>
    ''' With blInicio in an editable combo, no query runs: the saved key/text pair is shown as the
    ''' only item, or the placeholder if both are empty. In a DropDownList combo the full list is
    ''' reloaded and then searched for the initial key.
    ''' </summary>
    Public Sub mPreencheLista(Optional ByVal blInicio As Boolean = True)
        If Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then Me.Items.Clear()

        If blInicio Then
            If Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                If (Me._ojValorInicialCampo1 Is Nothing Or Me._ojValorInicialCampo1 Is System.DBNull.Value) And (Me._ojValorInicialCampo2 Is Nothing Or Me._ojValorInicialCampo2 Is System.DBNull.Value) Then
                    Me.preencheVazio()
                Else
                    Me.Items.Add(New ListaElemento(Me._ojValorInicialCampo1, Me._ojValorInicialCampo2, Me._blMostrarSoCampo2))
                    Me.SelectedIndex = 0
                End If
                Exit Sub
            Else
                Me.Items.Clear()
                If Me._blPodeSerNulo Then Me.Items.Add(New ListaElemento(Nothing, _stFraseNula))

                Me.preencherLista()

                If Me._blPodeSerNulo Then Me.SelectedIndex = 0
            End If
        End If

        ' A DropDownList combo that does not find the initial key reloads once and searches again.
        ' If no initial key exists, it stops there.
        If Me.Text.Trim = "" And Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then
            Me.preencheVazio()
        Else
            If Not Me.DropDownStyle = ComboBoxStyle.DropDownList Then
                Me.preencherLista()
            Else
                If Not Me.procurarElemento Then
                    If Me._ojValorInicialCampo1 Is Nothing Then Exit Sub
                    Me.Items.Clear()
                    If Me._blPodeSerNulo Then Me.Items.Add(New ListaElemento(Nothing, _stFraseNula))
                    Me.preencherLista()
                    Me.procurarElemento()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' True only when a row exists for the selected key combined by OR with the current typed text.
    ''' It needs a selected item with a non-null key. Every "SELECT" in pSelectSQL becomes "SELECT
    ''' TOP 1", and no ORDER BY is added.
    ''' </summary>
    Public Function mValido() As Boolean
        Dim stWhere As String
        Dim srCmd As SqlCommand
        Dim srRs As SqlDataReader
        Dim loConsulta As BD.Consultar
        Dim blExiste As Boolean = False
        Dim ojValor1 As Object = Nothing

        If Me.SelectedIndex < 0 Then Return False

        ojValor1 = CType(Me.SelectedItem, ListaElemento).pValor1
        If ojValor1 Is Nothing Or ojValor1 Is System.DBNull.Value Then Return False

        stWhere = Me.fazWhere(ojValor1)

        srCmd = New SqlCommand(Replace(Me._stSelectSQL, "SELECT", "SELECT TOP 1") & stWhere, pLigacao.conexao)
        srCmd.Parameters.AddRange(Me._lsParametros.ToArray)

        If Me.pLigacao.abrir Then
            loConsulta = New BD.Consultar

            If loConsulta.executarReader(srRs, srCmd) Then
                blExiste = srRs.Read()
                srRs.Close()
            End If

            Me.pLigacao.fechar()

            ' Called after every query attempt once the connection opened, whatever the result.
            loConsulta.mostraErro(True)
        End If

        Return blExiste
    End Function
    Public Function mValor1Seleccionado() As Object
        Dim loItem As Object = Me.SelectedItem
        Dim ojRet As Object = Nothing

        If Not loItem Is Nothing Then
            ojRet = CType(loItem, ListaElemento).pValor1
        End If

        Return ojRet
    End Function
    Public Function mValor2Seleccionado() As Object
        Dim loItem As Object = Me.SelectedItem
        Dim ojRet As Object = Nothing

        If Not loItem Is Nothing Then
            ojRet = CType(loItem, ListaElemento).pValor2
        End If

        Return ojRet
    End Function

    ''' <summary>
    ''' A selection with a Nothing key returns Nothing rather than an empty string.
    ''' </summary>
    Public Function mValor1SeleccionadoStr(Optional ByVal btTrimAux As Boolean = True) As String
        Dim val As String = CType(Me.mValor1Seleccionado(), String)

        If Not IsNothing(val) And btTrimAux Then val = val.Trim

        Return val
    End Function
    Public Function mValor2SeleccionadoStr(Optional ByVal btTrimAux As Boolean = True) As String
        Dim val As String = CType(Me.mValor2Seleccionado(), String)

        If Not IsNothing(val) And btTrimAux Then val = val.Trim

        Return val
    End Function

    ''' <summary>
    ''' Returns the selected item's text part, or an empty string when nothing is selected.
    ''' </summary>
    Public Function mTexto() As String
        Dim loItem As Object = Me.SelectedItem
        Dim stRet As String = String.Empty

        If Not loItem Is Nothing Then
            stRet = CType(loItem, ListaElemento).pValor2
        End If

        Return stRet
    End Function
    ''' <summary>
    ''' True when the selection is the placeholder, whose text part is the placeholder phrase.
    ''' </summary>
    Public Function mValor2SeleccionadoStrIgualVazio() As Boolean
        Dim blRet As Boolean

        blRet = Me.mValor2SeleccionadoStr(True) = _stFraseVazia

        Return blRet
    End Function

    Private Sub ComboBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' In editable mode blInicio is False, so the initial-value branch is skipped and the typed
        ' text drives the search. DropDownList mode reloads from the start.
        If e.KeyCode = _kcTeclaPesquisa Then
            Me.mPreencheLista(Me.DropDownStyle = ComboBoxStyle.DropDownList)
        End If
    End Sub
    Private Sub QuaritixComboBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged, MyBase.SelectedIndexChanged
        If Not IsNothing(Me._ttInfo) Then Me._ttInfo.SetToolTip(Me, Me.Text)
    End Sub
End Class

''' <summary>
''' Combo entry pairing a key with a text. ToString gives the text the combo displays.
''' </summary>
Public Class ListaElemento
    Private _ojValorCampo1 As Object, _ojValorCampo2 As Object
    Private _itTamanhoMostrarCampo1 As Integer = 4
    Private _blMostrarSoCampo2 As Boolean

    Public Sub New(ByVal ojValor1 As Object, ByVal ojValor2 As Object, Optional ByVal blMostrarSoCampo2Aux As Boolean = False)
        Me._ojValorCampo1 = ojValor1
        Me._ojValorCampo2 = ojValor2
        Me._blMostrarSoCampo2 = blMostrarSoCampo2Aux
    End Sub

    Public Property pValor1() As Object
        Get
            Return Me._ojValorCampo1
        End Get
        Set(ByVal Value As Object)
            Me._ojValorCampo1 = Value
        End Set
    End Property
    Public Property pValor2() As Object
        Get
            Return Me._ojValorCampo2
        End Get
        Set(ByVal Value As Object)
            Me._ojValorCampo2 = Value
        End Set
    End Property
    Public Property pTamanhoCampo() As Integer
        Get
            Return Me._itTamanhoMostrarCampo1
        End Get
        Set(ByVal Value As Integer)
            Me._itTamanhoMostrarCampo1 = Value
        End Set
    End Property
    Public Property pMostrarSoCampo2() As Boolean
        Get
            Return Me._blMostrarSoCampo2
        End Get
        Set(ByVal Value As Boolean)
            Me._blMostrarSoCampo2 = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return Me.sMostraTexto(Me._ojValorCampo1, Me._ojValorCampo2, Me._itTamanhoMostrarCampo1, Me._blMostrarSoCampo2)
    End Function

    ''' <summary>
    ''' Returns only the text when blMostrarSoCampo2 is set or the key is Nothing or DBNull.
    ''' Otherwise it pads one space plus one more for each value from the key length to the width.
    ''' Key "12" with width 4 adds 3 more spaces, giving "12    Name". A key of 5 or more characters
    ''' gets just one space.
    ''' </summary>
    Public Shared Function sMostraTexto(ByVal ojValorAux As Object, ByVal ojTextoAux As Object, Optional ByVal itEspacosAux As Integer = 0, Optional ByVal blMostrarSoCampo2Aux As Boolean = False) As String
        If blMostrarSoCampo2Aux Then Return ojTextoAux

        Dim stEspacos As String = " ", itCont As Integer

        For itCont = Len(Convert.ToString(ojValorAux)) To itEspacosAux
            stEspacos &= " "
        Next

        If ojValorAux Is Nothing Or ojValorAux Is System.DBNull.Value Then
            Return ojTextoAux
        Else
            Return CStr(ojValorAux) & stEspacos & CStr(ojTextoAux)
        End If
    End Function
End Class
End Namespace
