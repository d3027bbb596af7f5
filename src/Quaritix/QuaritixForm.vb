' Base form that keeps per-window state for the rest of the program and collects errors to show
' later. Setting pJanela sets the form name from the window type, sets the caption from
' Janelas.JanelasTiposDescricao, and adds a counter suffix when Funcoes.formCount reports more
' than one. The three error setters fill separate text fields, and each one clears the no-errors
' flag. mMostraErro then shows them together and can reset them. On load the form copies its icon
' from its parent form, or failing that from its owner.
Namespace Quaritix
Public Class QuaritixForm

    Private _jtJanela As JanelasTipos
    Private _lgLigacao As BD.Ligacao
    ''' <summary>
    ''' Edit mode is Actualizar until a caller assigns pModo.
    ''' </summary>
    Private _meModo As ModoEdicao = ModoEdicao.Actualizar
    Private _blPrimeiraChamada As Boolean = True
    Private _blIncrementaID As Boolean = False
    Private _stUltimoErro As String = "", _stUltimoErroTipo As String = ""
    Private _stUltimaExcepcao As String = ""
    ''' <summary>
    ''' Stays True until any of the three error setters runs, and becomes True again only through
    ''' mMostraErro or pSemErros.
    ''' </summary>
    Private _blSemErros As Boolean = True
    Private _itContador As Integer

    ''' <summary>
    ''' Backs pUltimoUtilizador and pDtUltimaAlteracao. The date starts as the construction time
    ''' until a caller overwrites it.
    ''' </summary>
    Private _blUltimoUtilizador As String = ""
    Private _blDtUltimaAlteracao As Date = Date.Now

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Public Property pJanela() As JanelasTipos
        Get
            Return Me._jtJanela
        End Get
        Set(ByVal Value As JanelasTipos)
            Me._jtJanela = Value

            ' The form's Name takes the enum member's text, while the caption comes from the
            ' description lookup below.
            Me.Name = Me._jtJanela.ToString

            Me.Text = Janelas.JanelasTiposDescricao(Me._jtJanela)

            ' The returned count is stored for pContador and decides the suffix. For example, a
            ' count of 3 gives "description (3)", and a count of 0 or 1 leaves the caption bare.
            Me._itContador = Funcoes.formCount(Funcoes._fmPrincipal, Me._jtJanela)

            If Me._itContador > 1 Then
                Me.Text &= " (" & CStr(Me._itContador) & ")"
            End If
        End Set
    End Property

    Public ReadOnly Property pContador() As Integer
        Get
            Return Me._itContador
        End Get
    End Property

    Public Property pLigacao() As BD.Ligacao
        Get
            Return Me._lgLigacao
        End Get
        Set(ByVal Value As BD.Ligacao)
            Me._lgLigacao = Value
        End Set
    End Property
    Public Property pModo() As ModoEdicao
        Get
            Return Me._meModo
        End Get
        Set(ByVal Value As ModoEdicao)
            Me._meModo = Value
        End Set
    End Property
    Public Property pPrimeiraChamada() As Boolean
        Get
            Return Me._blPrimeiraChamada
        End Get
        Set(ByVal Value As Boolean)
            Me._blPrimeiraChamada = Value
        End Set
    End Property
    Public Property pIncrementaID() As Boolean
        Get
            Return Me._blIncrementaID
        End Get
        Set(ByVal Value As Boolean)
            Me._blIncrementaID = Value
        End Set
    End Property
    Public Property pUltimoUtilizador() As String
        Get
            Return Me._blUltimoUtilizador
        End Get
        Set(ByVal Value As String)
            Me._blUltimoUtilizador = Value
        End Set
    End Property
    Public Property pDtUltimaAlteracao() As Date
        Get
            Return Me._blDtUltimaAlteracao
        End Get
        Set(ByVal Value As Date)
            Me._blDtUltimaAlteracao = Value
        End Set
    End Property

    Public Property pUltimoErro() As String
        Get
            Return Me._stUltimoErro
        End Get
        Set(ByVal Value As String)
            Me._stUltimoErro = Value
            ' Any assignment, even an empty string, marks the form as having an error.
            Me._blSemErros = False
        End Set
    End Property
    Public Property pUltimoErroTipo() As String
        Get
            Return Me._stUltimoErroTipo
        End Get
        Set(ByVal Value As String)
            Me._stUltimoErroTipo = Value
            Me._blSemErros = False
        End Set
    End Property
    Public Property pUltimaExcepcao() As String
        Get
            Return Me._stUltimaExcepcao
        End Get
        Set(ByVal Value As String)
            Me._stUltimaExcepcao = Value
            Me._blSemErros = False
        End Set
    End Property
    Public Property pSemErros() As Boolean
        Get
            Return Me._blSemErros
        End Get
        Set(ByVal Value As Boolean)
            Me._blSemErros = Value
        End Set
    End Property
    ''' <summary>
    ''' Does nothing while no error is flagged. Otherwise it passes type, message and exception text
    ''' to Apoio.Erro.mMostrar with the warning icon. Passing False keeps the error state, so the
    ''' same error can be shown again or checked later.
    ''' </summary>
    Public Sub mMostraErro(Optional ByVal blLimpaErrosAux As Boolean = True)
        If Me.pSemErros Then Exit Sub

        Apoio.Erro.mMostrar(Me._stUltimoErroTipo, Me._stUltimoErro, Me._stUltimaExcepcao, Apoio.Erro.IconCaixa.Aviso)

        If blLimpaErrosAux Then
            Me._blSemErros = True
            Me._stUltimoErroTipo = ""
            Me._stUltimoErro = ""
            Me._stUltimaExcepcao = ""
        End If
    End Sub

    Private Sub QuaritixForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ParentForm takes precedence over Owner. With neither set, the form keeps its own icon.
        If Not Me.ParentForm Is Nothing Then
            Me.Icon = Me.ParentForm.Icon
        ElseIf Not Me.Owner Is Nothing Then
            Me.Icon = Me.Owner.Icon
        End If
    End Sub
End Class
End Namespace
