Option Explicit On
Option Strict On

Imports System.Windows.Forms

Namespace recursos
    ''' <summary>
    ''' Puts a message in a status bar panel and shows the wait cursor, then puts back the previous
    ''' text and cursor when mRestaurar is called.
    ''' </summary>
    Public Class notificarEstado
        '-------------------------------------------------------------------------------------------------
        ' Recursos para colocar texto em um Panel de um Status Bar
        '-------------------------------------------------------------------------------------------------
        Private _stTextoStatusAnterior As String
        Private crRatoAux As Cursor = Cursor.Current
        Private _spPainel As StatusBarPanel            'Painel com texto a alterar
        ''' <summary>
        ''' True between mMostrar and the following mRestaurar.
        ''' </summary>
        Private _blRestaurar As Boolean = False 'Para saber se há alterações no texto ou cursor

        Public Property pPainel() As StatusBarPanel
            Get
                pPainel = _spPainel
            End Get
            Set(ByVal Value As StatusBarPanel)
                _spPainel = Value
            End Set
        End Property


        '-------------------------------------------------------------------------------------------------
        ' Construtor
        '-------------------------------------------------------------------------------------------------
        Public Sub New(ByVal spPainelAux As StatusBarPanel)
            _spPainel = spPainelAux
        End Sub

        '-------------------------------------------------------------------------------------------------
        ' Altera texto do painel
        '-------------------------------------------------------------------------------------------------
        Public Sub mMostrar(ByVal stTextoAux As String)

            ' The cursor and text are saved only on the first call. Repeated calls change the text
            ' but keep the original state: with "A" shown, mMostrar("x"), mMostrar("y") and then
            ' mRestaurar bring back "A".
            If Not _blRestaurar Then crRatoAux = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            If Not _blRestaurar Then _stTextoStatusAnterior = _spPainel.Text
            _spPainel.Text = stTextoAux
            ' Repaints the status bar at once, since a long task on the UI thread would otherwise
            ' delay the painting.
            _spPainel.Parent.Refresh()
            _blRestaurar = True

        End Sub

        '-------------------------------------------------------------------------------------------------
        ' Repõe a situação anterior
        '-------------------------------------------------------------------------------------------------
        Public Sub mRestaurar()
            ' Does nothing when no message is being shown.
            If _blRestaurar = False Then Exit Sub
            _spPainel.Text = _stTextoStatusAnterior
            _spPainel.Parent.Refresh()
            Cursor.Current = crRatoAux
            _blRestaurar = False
        End Sub

    End Class
End Namespace
