' Carries one field assignment for an import: a field name, the value to put in it, the target
' table kind and two search flags, set together by the constructor or one at a time through the
' properties. pTipoBD reads the table kind to pick one of five private lookups. Each lookup
' matches the field name against fixed lists and returns its SqlDbType. Because the lookups read
' the same fields the properties write, pTabela and pCampo must be set before pTipoBD is read.
Option Strict Off
Option Explicit On

Namespace Utilitarios
	Public Class Importacao
		'Campos Tabela
        Private _stCampo As String
		'Função
		'     Ir buscar o campo a preencher, para tipos de Tabela predefinidos
		'Responsabilidades
		'     Conhecer as Tabelas
		'     Valor preenchendo propriableCampo, valor predefinido
		'Conhecimento
		'     Nome da propriable     =  stCampo
		'Referências
		'     funciona a partir de propriableCampo preenchidos
        '   O preenchimento dos campos e feito na form
        Private _stValor As String
		'Função
		'     Ir buscar o valor a preencher, para o campo selecionado
		'Responsabilidades
		'     Conhecer o que vai ser preenchido para o campo selecionado
		'Conhecimento
		'     Nome da propriable  =  stValor
        '     Valor que vai ser inserido no campo
		'Referências
		'     funciona a partir de propriableCampo preenchidos
        '     O preenchimento dos campos e feito na form
        Private _jtTabela As JanelasTipos
		'Funcão
		'     predefinir as Tabelas utilizadas
		'Responsabilidades
		'     Conhecer a tabela a preencher
		'Conhecimento
		'     Nome da propriable    =  jtTabela
		'Referências
		'     funciona a partir de propriableCampo preenchidos
        Private _blProcurar As Boolean
        Private _blProcurarComNome As Boolean
		
		Public Property pCampo() As String
			Get
                Return _stCampo
			End Get
			Set(ByVal Value As String)
                _stCampo = Value
			End Set
		End Property
		Public Property pValor() As String
			Get
                Return _stValor
			End Get
			Set(ByVal Value As String)
                _stValor = Value
			End Set
		End Property
		Public Property pTabela() As JanelasTipos
			Get
                Return _jtTabela
			End Get
			Set(ByVal Value As JanelasTipos)
                _jtTabela = Value
			End Set
		End Property
		Public Property pProcurar() As Boolean
			Get
                Return _blProcurar
			End Get
			Set(ByVal Value As Boolean)
                _blProcurar = Value
			End Set
		End Property
        Public Property pProcurarComNome() As Boolean
            Get
                Return _blProcurarComNome
            End Get
            Set(ByVal Value As Boolean)
                _blProcurarComNome = Value
            End Set
        End Property
		''' <summary>
		''' Groups related table kinds so they share one lookup, for example Premios, Estornos and
		''' Sinistros all use RecibosTipo. A table kind not listed here falls out of the Select and
		''' returns the enum's default, 0, which is SqlDbType.BigInt.
		''' </summary>
		Public ReadOnly Property pTipoBD() As SqlDbType
			Get
				Select Case _jtTabela
					Case JanelasTipos.Premios, JanelasTipos.Estornos, JanelasTipos.Sinistros
						Return RecibosTipo
                    Case JanelasTipos.Propostas, JanelasTipos.Apolices
                        Return ContratosTipo
					Case JanelasTipos.Participacoes
                        Return ParticipacoesTipo
                    Case JanelasTipos.Entidades, JanelasTipos.Credores, JanelasTipos.Sinistrados
                        Return EntidadesTipo
                    Case JanelasTipos.Ramos
                        Return RamosTipo
				End Select
			End Get
		End Property
        ''' <summary>
        ''' The prefix is built from the table kind so that each table's own key names match. For
        ''' example, Credores matches "IDCredor" and "IDTipoCredor" as NVarChar. Any field name that
        ''' matches no list also returns 0, meaning BigInt.
        ''' </summary>
        Private Function EntidadesTipo() As SqlDbType
            Dim stPrefixo As String

            ' If the table kind is none of these three, stPrefixo stays Nothing, and "ID" &
            ' Nothing compares as just "ID".
            Select Case _jtTabela
                Case JanelasTipos.Entidades
                    stPrefixo = "Entidade"
                Case JanelasTipos.Credores
                    stPrefixo = "Credor"
                Case JanelasTipos.Sinistrados
                    stPrefixo = "Sinistrado"
            End Select

            ' 12 - string
            Select Case _stCampo
                Case "IDAgente", "ID" & stPrefixo, "IDTipo" & stPrefixo, "nome", "morada", "localidade", "codPostal", _
                "telefone", "telemovel", "fax", "www", "mail", "localBi", "observacoes", "campo1", "campo2", "campo3", "utilizador", _
                "cartaCiclo", "cartaAuto", "IDActividade"
                    Return SqlDbType.NVarChar

                    ' 0 - bigint
                Case "bi", "contribuinte", "pColectiva", "cae"
                    Return SqlDbType.BigInt

                    ' 4 - datetime
                Case "dtNascimento", "dtCriacao", "dtCartaCiclo", "catA", "catB", "catC", "catD", "catE", "dtBi", "dtValidadeBi"
                    Return SqlDbType.DateTime

                    ' 2 - boolean
                Case "biVitalicio"
                    Return SqlDbType.Bit
            End Select
        End Function

		''' <summary>
		''' Works like EntidadesTipo but for Propostas and Apolices. The prefix yields "IDProposta"
		''' or "IDApolice" as the contract key.
		''' </summary>
		Private Function ContratosTipo() As SqlDbType
			Dim stPrefixo As String
			
			Select Case _jtTabela
                Case JanelasTipos.Propostas
                    stPrefixo = "Proposta"
				Case JanelasTipos.Apolices
					stPrefixo = "Apolice"
			End Select
			
			' 12 - string
			Select Case _stCampo
				' "dtVencimento" is returned as NVarChar here, unlike the other dt fields of this
				' table, which fall under DateTime below.
				Case "IDAgente", "IDCompanhia", "IDRamo", _
                "ID" & stPrefixo, "IDEntidade", "IDCredor", "IDSegurado", "dtVencimento", "IDDuracao", "IDColaborador", "IDPagamento", _
                "detalhesPagamento", "moradaPagamento", "localidadePagamento", "codPostalPagamento", "observacoes", "campo1", "campo2", "campo3", "utilizador"
					Return SqlDbType.NVarChar
				
				' 4 - datetime
                Case "dtLivre", "dtCriacao", "dtInicio", "dtTermo", "dtAlterar"
					Return SqlDbType.DateTime
					
				' 2 - boolean
				Case "biVitalicio"
					Return SqlDbType.Bit
					
				' 11 - text
                Case "descricao1", "descricao2", "descricao3", "outros1", "outros2", "outros3"
					Return SqlDbType.NText

			End Select
		End Function
		
		''' <summary>
		''' Premios, Estornos and Sinistros share one field list. Only the key names vary, through
		''' the prefix: "IDRecibo", "IDEstorno" or "IDSinistro", plus the matching "IDTipo" name.
		''' </summary>
		Private Function RecibosTipo() As SqlDbType
			Dim stPrefixo As String
			
			Select Case _jtTabela
				Case JanelasTipos.Premios
					stPrefixo = "Recibo"
				Case JanelasTipos.Estornos
					stPrefixo = "Estorno"
				Case JanelasTipos.Sinistros
					stPrefixo = "Sinistro"
			End Select
			
			' 12 - string
			Select Case _stCampo
				Case "IDAgente", "IDCompanhia", "IDRamo", "IDApolice", _
                "ID" & stPrefixo, "IDTipo" & stPrefixo, "IDEntidade", "IDMotivoSinistro", "IDColaborador", "observacoes", "codBarras", _
                "campo1", "campo2", "campo3", "utilizador"
					Return SqlDbType.NVarChar

				' 4 - datetime
                Case "dtCriacao", "dtLimitePagamento", "dtInicioPeriodo", "dtFimPeriodo", "dtSinistro", "dtLivre1", "dtLivre2", "dtLivre3"
					Return SqlDbType.DateTime
					
				' 6 - money
                Case "premioSimples", "premioComercial", "premioTotal", "comissaoAngariacao", "comissaoCobranca", "comissaoCorretagem"
					Return SqlDbType.Money
					
				' 2 - boolean
				Case "directo"
					Return SqlDbType.Bit

			End Select
		End Function
		
		''' <summary>
		''' Has no prefix because only Participacoes reaches it. It knows only string and date
		''' fields, so any other name yields 0, meaning BigInt.
		''' </summary>
		Private Function ParticipacoesTipo() As SqlDbType
			' 12 - string
			Select Case _stCampo
                Case "IDAgente", "IDCompanhia", "IDRamo", "IDApolice", "IDParticipacao", "IDTipoParticipacao", "processo", "IDEntidade", "IDColaborador", "IDMotivoParticipacao", "observacoes", "campo1", "campo2", "campo3", "utilizador"
					Return SqlDbType.NVarChar
					
				' 4 - datetime
                Case "dtCriacao", "dtParticipacao", "dtSinistro", "dtLivre1", "dtLivre2", "dtLivre3"
					Return SqlDbType.DateTime
			End Select
		End Function
		
		''' <summary>
		''' Used only for Ramos. "impostoSelo" is the one Money field, and the descricao and outros
		''' fields map to NText.
		''' </summary>
		Private Function RamosTipo() As SqlDbType
			' 12 - string
			Select Case _stCampo
				Case "IDAgente", "IDCompanhia", "IDRamo", "IDApolice", "nome", "descricao", _
                "campo1", "campo2", "campo3", "utilizador"
					Return SqlDbType.NVarChar
					
				' 4 - datetime
				Case "dtCriacao"
					Return SqlDbType.DateTime
					
				' 6 - money
				Case "impostoSelo"
					Return SqlDbType.Money
					
				' 11 - text
                Case "descricao1", "descricao2", "descricao3", "outros1", "outros2", "outros3"
					Return SqlDbType.NText
			End Select
		End Function
		
		''' <summary>
		''' Sets all five fields at once, so an instance is ready for pTipoBD straight after
		''' construction without any property calls.
		''' </summary>
		Public Sub New(ByVal stCampoAux As String, ByVal stValorAux As String, ByVal jtTabelaAux As JanelasTipos, ByVal blProcurarAux As Boolean, ByVal blProcurarComNomeAux As Boolean)
            _stCampo = stCampoAux
            _stValor = stValorAux
            _jtTabela = jtTabelaAux
            _blProcurar = blProcurarAux
            _blProcurarComNome = blProcurarComNomeAux
		End Sub
	End Class
End Namespace
