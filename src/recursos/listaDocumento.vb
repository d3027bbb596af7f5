Option Explicit On
Option Strict On

Namespace recursos
    Public Class listaDocumento
        '-------------------------------------------------------------------------------------------------
        ' Variável
        '-------------------------------------------------------------------------------------------------
        Private stNomeID As String              ' Colunas da tabela documentos que guarda o ID da tabela com o tipo do documento
        Private stNomeMovimento As String       ' Colunas da tabela documentos que guarda o nome do documento
        Private stDescricao As String           ' Descrição do documento que irá aparecer na combobox
        Private stDtMovimento As String         ' Colunas que guarda a data, no registry, para colocar os documentos por ordem de data 
        Private stTabelaMotivo As String        ' Nome da tabela do motivo que é colocado para guardar na tabela dos documentos a info do motivo, caso este seja cancelamento.

        '-------------------------------------------------------------------------------------------------
        ' Constutor listaDocumento
        '-------------------------------------------------------------------------------------------------
        Public Sub New(ByVal stDescricaoAux As String, ByVal stNomeIDAux As String, _
            ByVal stNomeMovimentoAux As String, ByVal stDtMovimentoAux As String, _
            ByVal stTabelaMotivoAux As String)
            stDescricao = stDescricaoAux
            stNomeID = stNomeIDAux
            stNomeMovimento = stNomeMovimentoAux
            stDtMovimento = stDtMovimentoAux
            stTabelaMotivo = stTabelaMotivoAux
        End Sub

        Public ReadOnly Property pNomeID() As String
            Get
                pNomeID = stNomeID
            End Get
        End Property

        Public ReadOnly Property pNomeMovimento() As String
            Get
                pNomeMovimento = stNomeMovimento
            End Get
        End Property

        Public ReadOnly Property pTituloMovimento() As String
            Get
                pTituloMovimento = stDtMovimento
            End Get
        End Property

        Public ReadOnly Property pTabelaMotivo() As String
            Get
                pTabelaMotivo = stTabelaMotivo
            End Get
        End Property

        '-------------------------------------------------------------------------------------------------
        ' Funçãos Overrides 
        '-------------------------------------------------------------------------------------------------
        Public Overrides Function ToString() As String
            ToString = stDescricao
        End Function

    End Class
End Namespace
