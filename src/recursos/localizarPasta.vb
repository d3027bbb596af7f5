Option Explicit On
Option Strict On

Namespace recursos
''' <summary>
''' Pairs the txPasta text box with the btPasta button. The button opens an ExplorarPastas dialog
''' and puts the chosen folder into the text box.
''' </summary>
Public Class localizarPasta

    '-------------------------------------------------------------------------------------------------
    ' Objectos da janela
    '-------------------------------------------------------------------------------------------------
    Private _stTitulo As String = "Escolha uma pasta:"
    ''' <summary>
    ''' Copied to txPasta.MaxLength by the constructor and by the pMaxCaracteres setter.
    ''' </summary>
    Private _itMaxCaracteres As Integer = 300


    Public Property pPasta() As String
        Get
            ' Garante a barra no fim da string
            If txPasta.Text.Length = 0 Then
                ' An empty box gives an empty string. Otherwise a trailing backslash is ensured,
                ' so "C:\Dados" is returned as "C:\Dados\" and a file name can be appended
                ' directly.
                pPasta = String.Empty
            Else
                If Microsoft.VisualBasic.Strings.Right(txPasta.Text, 1) <> "\" Then
                    pPasta = txPasta.Text & "\"
                Else
                    pPasta = txPasta.Text
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' Stored as given; the backslash is only added when the property is read.
            txPasta.Text = Value
        End Set
    End Property
    Public Property pTitulo() As String
        Get
            pTitulo = _stTitulo
        End Get
        Set(ByVal Value As String)
            _stTitulo = Value
        End Set
    End Property
    Public Property pMaxCaracteres() As Integer
        Get
            pMaxCaracteres = _itMaxCaracteres
        End Get
        Set(ByVal Value As Integer)
            _itMaxCaracteres = Value
            txPasta.MaxLength = _itMaxCaracteres
        End Set
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Construtor
    '-------------------------------------------------------------------------------------------------
    Public Sub New()

        ' Inicialização das Componentes da Windows Form 
        InitializeComponent()

        ' Must run after InitializeComponent, because txPasta exists only from then on.
        txPasta.MaxLength = _itMaxCaracteres

    End Sub

    '-------------------------------------------------------------------------------------------------
    ' Botão para escolher uma pasta
    '-------------------------------------------------------------------------------------------------
    Private Sub btPasta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPasta.Click
        Dim vfAuxiliar As ExplorarPastas = New ExplorarPastas()

        vfAuxiliar.pDescricao = _stTitulo
        ' Cancelling the dialog leaves the text box unchanged.
        If vfAuxiliar.mMostrar() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        txPasta.Text = vfAuxiliar.pPasta
    End Sub

End Class
End Namespace
