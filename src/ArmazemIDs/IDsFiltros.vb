' Read-only pair of a numeric filter ID and the window type it belongs to; unlike the other key
' classes it has no form-opening or delete logic.
Namespace ArmazemIDs

    Public Class IDsFiltros

#Region "Propriedades"
        Private _lgIDFiltro As Long
        Private _jtJanela As JanelasTipos
#End Region
#Region "Construtor"
        Sub New(ByVal lgIDFiltroAux As Long, ByVal jtJanelaAux As JanelasTipos)
            _lgIDFiltro = lgIDFiltroAux
            _jtJanela = jtJanelaAux
        End Sub
#End Region
#Region "Property's"
        Public ReadOnly Property pIDIDFiltro() As Long
            Get
                Return _lgIDFiltro
            End Get
        End Property
        Public ReadOnly Property pJanela() As JanelasTipos
            Get
                Return _jtJanela
            End Get
        End Property
#End Region
    End Class

End Namespace
