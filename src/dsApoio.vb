Option Strict Off
Option Explicit On

'*********************************************************************************
' Dataset de apoio das listas: a biblioteca de campos de cada janela e as linhas do
' filtro que o utilizador constrói sobre ela.
'*********************************************************************************
Public Class dsApoio
    Inherits DataSet

    ' Os tipos são códigos SqlDbType e os alinhamentos códigos HorizontalAlignment, tal como
    ' os outros construtores da biblioteca os escrevem em tipo e alinhamento.
    Public Enum BibliotecaTiposEnum
        biblioDatas = SqlDbType.DateTime
        numeroDecimal = SqlDbType.Float
        ''' <summary>
        ''' numeroDecimal and percentagem both have the value SqlDbType.Float, so a stored tipo of
        ''' Float cannot tell the two apart, and turning that code back into this enum yields only
        ''' one of the two names.
        ''' </summary>
        percentagem = SqlDbType.Float
        bibliosimnao = SqlDbType.Bit
        ''' <summary>
        ''' Its value is plain NVarChar, so once it is stored in tipo it reads the same as any other
        ''' NVarChar field; the centring has to be carried by the alinhamento column.
        ''' </summary>
        biblioAlfaNumericoAlinhadoCentro = SqlDbType.NVarChar
    End Enum

    Public Enum BibliotecaAlinhamentoEnum
        ''' <summary>
        ''' This is the only member, and its value is the Center code of HorizontalAlignment, which
        ''' is the integer that the alinhamento column holds.
        ''' </summary>
        biblioCentroEsq = HorizontalAlignment.Center
    End Enum

    ''' <summary>
    ''' Both tables are created together with the dataset, and the Biblioteca and Filtro properties
    ''' hand out these same instances for the dataset's whole life.
    ''' </summary>
    Private _tbBiblioteca As New BibliotecaDataTable
    Private _tbFiltro As New FiltroDataTable

    Public Sub New()
        Me.DataSetName = "dsApoio"
        ' The two tables are registered under their TableName values, Biblioteca and Filtro, which
        ' must differ within one DataSet.
        Me.Tables.Add(_tbBiblioteca)
        Me.Tables.Add(_tbFiltro)
    End Sub

    Public ReadOnly Property Biblioteca() As BibliotecaDataTable
        Get
            Return _tbBiblioteca
        End Get
    End Property

    Public ReadOnly Property Filtro() As FiltroDataTable
        Get
            Return _tbFiltro
        End Get
    End Property

    '----------------------------------------------------------------------------
    ' Biblioteca: um campo que a janela pode mostrar, filtrar e imprimir.
    ' IDCampo é numerado pela tabela, pela ordem em que os campos são juntos.
    '----------------------------------------------------------------------------
    Public Class BibliotecaDataTable
        Inherits TypedTableBase(Of BibliotecaRow)

        ''' <summary>
        ''' IDCampo counts up from the DataColumn defaults, seed 0 and step 1, so three fields added
        ''' in turn get 0, 1 and 2; no other column has a default, so a new row holds DBNull in each
        ''' of them until it is set.
        ''' </summary>
        Public Sub New()
            Me.TableName = "Biblioteca"
            Me.Columns.Add("IDCampo", GetType(Integer)).AutoIncrement = True
            For Each stColuna As String In New String() {"campoSQL", "campoSQLCompleto", "campoSQLCrystal", "campoSQLCrystalCompleto", _
                    "sinonimo", "nome", "formato", "fromSQL", "fromSQL1", "valorSeNulo", "valorInicio", "hipoteses", "hipotesesValores"}
                Me.Columns.Add(stColuna, GetType(String))
            Next
            For Each stColuna As String In New String() {"tipo", "alinhamento", "tamanho"}
                Me.Columns.Add(stColuna, GetType(Integer))
            Next
            ' These flags have no DefaultValue, so a flag that is never assigned stays DBNull
            ' rather than False.
            For Each stColuna As String In New String() {"jaTratadoCrystal", "inicio", "soma", "obrigatorio", "grelha", "aceitaSempreTexto", "complexo"}
                Me.Columns.Add(stColuna, GetType(Boolean))
            Next
            ' With IDCampo as the key, Rows.Find works by field number, and adding a row whose
            ' IDCampo is already present throws ConstraintException.
            Me.PrimaryKey = New DataColumn() {Me.Columns("IDCampo")}
        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, which builds a BibliotecaRow, so the cast holds;
        ''' the row stays detached until AddBibliotecaRow puts it in the table.
        ''' </summary>
        Public Function NewBibliotecaRow() As BibliotecaRow
            Return CType(Me.NewRow, BibliotecaRow)
        End Function

        Public Sub AddBibliotecaRow(ByVal row As BibliotecaRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The table calls this for each row it creates, so every row in Biblioteca is a
        ''' BibliotecaRow and the typed properties can be used on any of them.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New BibliotecaRow(builder)
        End Function

        ''' <summary>
        ''' The base table uses this type when it needs the row class, for example to build typed
        ''' row arrays, so it must name the same class that NewRowFromBuilder returns.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(BibliotecaRow)
        End Function
    End Class

    Public Class BibliotecaRow
        Inherits DataRow

        ''' <summary>
        ''' Friend scope means code outside the assembly cannot call this constructor; rows are
        ''' meant to come from NewBibliotecaRow.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Each property reads and writes the column of the same name through the row indexer; with
        ''' Option Strict Off the getter converts the stored object to the declared type, so reading
        ''' a column that still holds DBNull throws InvalidCastException.
        ''' </summary>
        Public Property IDCampo() As Integer
            Get
                Return Me("IDCampo")
            End Get
            Set(ByVal value As Integer)
                Me("IDCampo") = value
            End Set
        End Property
        Public Property campoSQL() As String
            Get
                Return Me("campoSQL")
            End Get
            Set(ByVal value As String)
                Me("campoSQL") = value
            End Set
        End Property
        Public Property campoSQLCompleto() As String
            Get
                Return Me("campoSQLCompleto")
            End Get
            Set(ByVal value As String)
                Me("campoSQLCompleto") = value
            End Set
        End Property
        Public Property campoSQLCrystal() As String
            Get
                Return Me("campoSQLCrystal")
            End Get
            Set(ByVal value As String)
                Me("campoSQLCrystal") = value
            End Set
        End Property
        Public Property campoSQLCrystalCompleto() As String
            Get
                Return Me("campoSQLCrystalCompleto")
            End Get
            Set(ByVal value As String)
                Me("campoSQLCrystalCompleto") = value
            End Set
        End Property
        Public Property sinonimo() As String
            Get
                Return Me("sinonimo")
            End Get
            Set(ByVal value As String)
                Me("sinonimo") = value
            End Set
        End Property
        Public Property nome() As String
            Get
                Return Me("nome")
            End Get
            Set(ByVal value As String)
                Me("nome") = value
            End Set
        End Property
        Public Property formato() As String
            Get
                Return Me("formato")
            End Get
            Set(ByVal value As String)
                Me("formato") = value
            End Set
        End Property
        Public Property fromSQL() As String
            Get
                Return Me("fromSQL")
            End Get
            Set(ByVal value As String)
                Me("fromSQL") = value
            End Set
        End Property
        Public Property fromSQL1() As String
            Get
                Return Me("fromSQL1")
            End Get
            Set(ByVal value As String)
                Me("fromSQL1") = value
            End Set
        End Property
        Public Property valorSeNulo() As String
            Get
                Return Me("valorSeNulo")
            End Get
            Set(ByVal value As String)
                Me("valorSeNulo") = value
            End Set
        End Property
        ''' <summary>
        ''' In this row class, valorSeNulo is the only column with a null check, so call this before
        ''' reading the valorSeNulo property, whose getter cannot return DBNull.
        ''' </summary>
        Public Function IsvalorSeNuloNull() As Boolean
            Return Me.IsNull("valorSeNulo")
        End Function
        Public Property valorInicio() As String
            Get
                Return Me("valorInicio")
            End Get
            Set(ByVal value As String)
                Me("valorInicio") = value
            End Set
        End Property
        Public Property hipoteses() As String
            Get
                Return Me("hipoteses")
            End Get
            Set(ByVal value As String)
                Me("hipoteses") = value
            End Set
        End Property
        Public Property hipotesesValores() As String
            Get
                Return Me("hipotesesValores")
            End Get
            Set(ByVal value As String)
                Me("hipotesesValores") = value
            End Set
        End Property
        ''' <summary>
        ''' The column stores an integer SqlDbType code such as SqlDbType.DateTime, so it compares
        ''' with BibliotecaTiposEnum members by value.
        ''' </summary>
        Public Property tipo() As Integer
            Get
                Return Me("tipo")
            End Get
            Set(ByVal value As Integer)
                Me("tipo") = value
            End Set
        End Property
        ''' <summary>
        ''' The column holds an integer HorizontalAlignment code, for example the value of
        ''' biblioCentroEsq.
        ''' </summary>
        Public Property alinhamento() As Integer
            Get
                Return Me("alinhamento")
            End Get
            Set(ByVal value As Integer)
                Me("alinhamento") = value
            End Set
        End Property
        Public Property tamanho() As Integer
            Get
                Return Me("tamanho")
            End Get
            Set(ByVal value As Integer)
                Me("tamanho") = value
            End Set
        End Property
        ''' <summary>
        ''' The Boolean getters throw on a flag that was never assigned, because these columns start
        ''' as DBNull.
        ''' </summary>
        Public Property jaTratadoCrystal() As Boolean
            Get
                Return Me("jaTratadoCrystal")
            End Get
            Set(ByVal value As Boolean)
                Me("jaTratadoCrystal") = value
            End Set
        End Property
        Public Property inicio() As Boolean
            Get
                Return Me("inicio")
            End Get
            Set(ByVal value As Boolean)
                Me("inicio") = value
            End Set
        End Property
        Public Property soma() As Boolean
            Get
                Return Me("soma")
            End Get
            Set(ByVal value As Boolean)
                Me("soma") = value
            End Set
        End Property
        Public Property obrigatorio() As Boolean
            Get
                Return Me("obrigatorio")
            End Get
            Set(ByVal value As Boolean)
                Me("obrigatorio") = value
            End Set
        End Property
        Public Property grelha() As Boolean
            Get
                Return Me("grelha")
            End Get
            Set(ByVal value As Boolean)
                Me("grelha") = value
            End Set
        End Property
        Public Property aceitaSempreTexto() As Boolean
            Get
                Return Me("aceitaSempreTexto")
            End Get
            Set(ByVal value As Boolean)
                Me("aceitaSempreTexto") = value
            End Set
        End Property
        Public Property complexo() As Boolean
            Get
                Return Me("complexo")
            End Get
            Set(ByVal value As Boolean)
                Me("complexo") = value
            End Set
        End Property
    End Class

    '----------------------------------------------------------------------------
    ' Filtro: uma condição do filtro. A ordem das colunas é a da grelha do filtro:
    ' 0 campo, 1 operador, 2 texto, 3 ordenação, 4 "ou".
    '----------------------------------------------------------------------------
    Public Class FiltroDataTable
        Inherits TypedTableBase(Of FiltroRow)

        ''' <summary>
        ''' The table has no primary key, so the same field can appear in several conditions; a row
        ''' that sets only IDCampo reads back as operator 0, order 0, ou False and texto DBNull.
        ''' </summary>
        Public Sub New()
            Me.TableName = "Filtro"
            ' IDCampo gets no default, so each condition must have it set before the IDCampo
            ' getter is used; the Caption values differ from the column names only in their
            ' wording.
            Me.Columns.Add("IDCampo", GetType(Integer)).Caption = "Campo"
            With Me.Columns.Add("IDOperador", GetType(Integer))
                .Caption = "Operador"
                .DefaultValue = 0
            End With
            Me.Columns.Add("texto", GetType(String)).Caption = "Texto"
            With Me.Columns.Add("IDOrdem", GetType(Integer))
                .Caption = "Ordem"
                .DefaultValue = 0
            End With
            With Me.Columns.Add("ou", GetType(Boolean))
                .Caption = "Ou"
                .DefaultValue = False
            End With
        End Sub

        ''' <summary>
        ''' This equals Rows.Count, so it is 0 for an empty filter and still counts rows marked
        ''' Deleted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder returns a FiltroRow; the new row carries the
        ''' column defaults but is not in the table until AddFiltroRow.
        ''' </summary>
        Public Function NewFiltroRow() As FiltroRow
            Return CType(Me.NewRow, FiltroRow)
        End Function

        ''' <summary>
        ''' If the row's IDCampo is still DBNull, this does not stop it, since the table has no key
        ''' or non-null rule on that column.
        ''' </summary>
        Public Sub AddFiltroRow(ByVal row As FiltroRow)
            Me.Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New FiltroRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(FiltroRow)
        End Function
    End Class

    Public Class FiltroRow
        Inherits DataRow

        ''' <summary>
        ''' Rows come only from the table's NewRowFromBuilder, which keeps every row of Filtro typed
        ''' as FiltroRow.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' This getter throws if IDCampo was never set, because that column has no default.
        ''' </summary>
        Public Property IDCampo() As Integer
            Get
                Return Me("IDCampo")
            End Get
            Set(ByVal value As Integer)
                Me("IDCampo") = value
            End Set
        End Property
        Public Property IDOperador() As Integer
            Get
                Return Me("IDOperador")
            End Get
            Set(ByVal value As Integer)
                Me("IDOperador") = value
            End Set
        End Property
        Public Property texto() As String
            Get
                Return Me("texto")
            End Get
            Set(ByVal value As String)
                Me("texto") = value
            End Set
        End Property
        ''' <summary>
        ''' Apart from IDCampo, texto is the only column without a default, so a condition with no
        ''' text reads as null here; check this before reading texto.
        ''' </summary>
        Public Function IstextoNull() As Boolean
            Return Me.IsNull("texto")
        End Function
        ''' <summary>
        ''' This defaults to 0, so a condition created without a choice of ordering reads back as 0.
        ''' </summary>
        Public Property IDOrdem() As Integer
            Get
                Return Me("IDOrdem")
            End Get
            Set(ByVal value As Integer)
                Me("IDOrdem") = value
            End Set
        End Property
        ''' <summary>
        ''' This defaults to False, so a new condition reads back as not joined by "ou" unless the
        ''' flag is set.
        ''' </summary>
        Public Property ou() As Boolean
            Get
                Return Me("ou")
            End Get
            Set(ByVal value As Boolean)
                Me("ou") = value
            End Set
        End Property
    End Class

End Class
