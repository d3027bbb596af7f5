Namespace recursos
    Public Class localizarFicheiro

        Public Sub New()
            MyBase.New()

            'Chamada requerida pelo Windows Form Designer.
            InitializeComponent()
            ' Replaces the designer's MaxLength with the field value, which is already set when
            ' the constructor body runs.
            txFicheiro.MaxLength = _itMaxCaracteres
            'Adicionar quaisquer inicializações após a chamada InitializeComponent()
        End Sub

#Region "Propriedades"
        '/*****
        '** Nome: pFicheiro
        '** Descrição: caminho ficheiro
        '** Parâmetros:
        '** Retorno: string
        '******/
        Public Property pFicheiro() As String
            Get
                ' The text may have been typed by hand, so it is not guaranteed to have been
                ' checked by the picker.
                Return txFicheiro.Text
            End Get
            Set(ByVal Value As String)
                txFicheiro.Text = Value
            End Set
        End Property
        '/*****
        '** Nome: titulo
        '** Descrição:
        '** Parâmetros:
        '** Retorno: string
        '******/
        Private _stTitulo As String = "Abrir ficheiro"
        Public Property pTitulo() As String
            Get
                Return _stTitulo
            End Get
            Set(ByVal Value As String)
                _stTitulo = Value
            End Set
        End Property
        '/*****
        '** Nome: Filtro
        '** Descrição: filtrar quais os ficheiros que pode escolher e mostrar
        '** Parâmetros:
        '** Retorno: string
        '******/
        Private _stFiltro As String = "Todos os ficheiros|*.*"
        Public Property pFiltro() As String
            Get
                Return _stFiltro
            End Get
            Set(ByVal Value As String)
                ' Uses the OpenFileDialog format of "description|pattern" pairs. A malformed value
                ' raises an exception only when the button is clicked.
                _stFiltro = Value
            End Set
        End Property
        '/*****
        '** Nome: pMaxCaracteres
        '** Descrição: define o tamanho maximo do nome onde guarda o caminho e o nome do ficheiro
        '** Parâmetros:
        '** Retorno: integer
        '******/
        Private _itMaxCaracteres As Integer = 300
        Public Property pMaxCaracteres() As Integer
            Get
                Return _itMaxCaracteres
            End Get
            Set(ByVal Value As Integer)
                _itMaxCaracteres = Value
                ' MaxLength limits only what is typed; a longer path set through pFicheiro is
                ' kept.
                Me.txFicheiro.MaxLength = _itMaxCaracteres
            End Set
        End Property
#End Region

        '/*****
        '** Nome: mExisteFicheiro
        '** Descrição: validar se o ficheiro existe
        '** Parâmetros:
        '** Retorno: boolean
        '******/
        Public Function mExisteFicheiro() As Boolean
            ' Checks the current text, which may have been typed rather than picked.
            Return Funcoes.ExisteFicheiro(txFicheiro.Text)
        End Function

        '/*****
        '** Nome: btFicheiro_Click
        '** Descrição: listar ficheiro a escolher
        '** Parâmetros:
        '** Retorno: 
        '******/
        Private Sub btFicheiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFicheiro.Click
            Dim ofdOFDAux As New OpenFileDialog
            With ofdOFDAux
                .Title = _stTitulo
                .Filter = _stFiltro
                ' Restores the process's current directory after the dialog, so relative paths
                ' elsewhere still resolve the same way.
                .RestoreDirectory = True
            End With
            ' Cancelling, a missing file or a path that is too long all leave the current text
            ' unchanged.
            If Not (ofdOFDAux.ShowDialog = DialogResult.OK) Then Exit Sub
            If Not ExisteFicheiro(ofdOFDAux.FileName) Then
                MessageBox.Show("O ficheiro " & ofdOFDAux.FileName & " não existe", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' With the default of 300, a path of 301 characters is rejected.
            If ofdOFDAux.FileName.Length > _itMaxCaracteres Then
                MessageBox.Show("O caminho e nome do ficheiro não pode ter mais do que " & CStr(_itMaxCaracteres) & " caracteres", AssemblyInfo.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            txFicheiro.Text = ofdOFDAux.FileName
        End Sub
    End Class
End Namespace
