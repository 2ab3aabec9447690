' Builds two report tables for a club system from database queries and from values supplied by the
' caller. The overdue-receivables report builds SQL for the session's database dialect from a
' filter structure and copies the result into a table with fixed columns. A second query then
' totals payments per person, subtracts them from each overdue sum, and re-sorts by the new value
' when requested. The receipt report replaces null text fields, builds fifteen text slots, and
' repeats them once per requested copy, numbering each copy in a Via column. Both methods rely on
' the Sessao given to the constructor for database type, configuration, translation and user name.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.DBA


Partial Public Class Relatorios

#Region " Objetos e Variáveis Privadas "
	''' <summary>
	''' Session kept from the constructor; every query, configuration read, translation and
	''' month-name lookup in this class goes through it.
	''' </summary>
	Private minhaSESSAO As Sessao
#End Region

#Region " Eventos "
	Public Event GeraAviso As GeraAvisoEventHandler
	Public Event UltimoRegistroID As UltimoRegistroIDEventHandler
#End Region

#Region " Construtores "
	''' <summary>
	''' Only stores the session; the report methods read database type, configuration and user data
	''' from it when they are called.
	''' </summary>
	Public Sub New(ByRef SessaoAtual As Sessao)
		minhaSESSAO = SessaoAtual
	End Sub


	''' <summary>
	''' Função que gera a tabela com os dados das contas a receber em atraso.
	''' </summary>
	''' <param name="stuFILTRO"></param>
	Public Function DtContasReceberEmAtraso(ByVal stuFILTRO As stuFILTRO_CONTA_RECEBER_ATRASO) As DataTable

		Dim objCONSULTA As New Consultas(minhaSESSAO)
		Dim strSQL As StringBuilder
		Dim minhaTABELA, TabelaDatas As DataTable
		Dim L, J As Integer
		Dim novaLinha As DataRow
		' This connection only formats date and boolean literals for the current dialect; the
		' queries themselves run through objCONSULTA.
		Dim cnnBanco As IDBConnection = Cria_Database(minhaSESSAO)

		strSQL = New StringBuilder()

		' como a tabela de pessoas possui o registro de pagamento que é preciso, a consulta 
		' será feita diretamente por ela e no resultado serão preenchidos os dados complementares.

		strSQL.Append("select t.* from (")
		' para o SqlServer o datediff retorna um valor inteiro
		' por esta razão a conversão é feita usando uma coluna calculada
		strSQL.Append("select p.id, p.n_folha, p.nome, pc.valor, p.telefone, p.celular, p.email, c.descricao as classificacao, ")
		' dias is measured from pc.vencimento, the earliest overdue due date of the person, so it
		' counts days since the oldest unpaid installment; for example, an oldest due date ten
		' days ago gives 10.
		If minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SqlServer_2000 _
		 Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SqlServer_2005 Then
			strSQL.Append("datediff(day, pc.vencimento, getdate()) as dias ")
		ElseIf minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle_Version_8_i _
		  Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle_Version_9_i Then
			' On Oracle both dates are converted to text and back so the time of day is dropped
			' and the difference is in whole days.
			strSQL.Append(" (select (to_date(to_char(sysdate, 'dd-MM-yyyy'))) - to_date(to_char(pc.vencimento, 'dd-MM-yyyy')) from dual) as dias ")
		ElseIf minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.FireBirdSql Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.PostGreSQL Then
			strSQL.Append(" current_date - pc.vencimento as dias ")
		End If

		strSQL.Append("from pessoas p ")

		strSQL.Append("inner join classificacoes c on p.classificacao_id = c.id ")

		' The classification filter goes into the join condition rather than a where clause; with
		' an inner join this still drops people of other classifications.
		If stuFILTRO.Classificacao > 0 Then
			strSQL.Append(" and p.classificacao_id = ")
			strSQL.Append(stuFILTRO.Classificacao.ToString())
			strSQL.Append(" ")
		End If

		' leva os serviços e produtos para dentro da sub-consulta em atraso para efetuar a
		' pesquisa filtrando por estes dados
		strSQL.Append("inner join	( select cr.pessoa_id, min(cr.vencimento) as vencimento, sum(cr.valor) as valor from contas_receber cr ")
		' coloca filtro de serviço e produto
		If stuFILTRO.TipoServicoID > 0 Then
			' With this join, only receivables whose service has the given type remain, so
			' receivables without a service drop out while the filter is active.
			strSQL.Append(" inner join servicos on servicos.tipo_servico_id =  ")
			strSQL.Append(stuFILTRO.TipoServicoID.ToString())
			strSQL.Append(" and servicos.id = cr.servico_id ")
		End If
		If stuFILTRO.TipoProdutoID > 0 Then
			strSQL.Append(" inner join produtos on produtos.tipo_produto_id =  ")
			strSQL.Append(stuFILTRO.TipoProdutoID.ToString())
			strSQL.Append(" and produtos.id = cr.produto_id ")
		End If

		' The subquery groups each person's receivables that are unpaid and due before today,
		' taking the earliest due date and the summed value; any filter value of zero or less
		' means no filter.
		strSQL.Append("where cr.vencimento < ")
		strSQL.Append(cnnBanco.DataSQL(Now.Date))
		strSQL.Append(" and cr.quitado = ")
		strSQL.Append(cnnBanco.BooleanSQL(False))

		If stuFILTRO.Servico > 0 Then strSQL.Append(" and cr.servico_id = " & stuFILTRO.Servico.ToString)

		If stuFILTRO.ProdutoID > 0 Then strSQL.Append(" and cr.produto_id = " & stuFILTRO.ProdutoID.ToString)

		strSQL.Append(" group by cr.pessoa_id ) ")
		strSQL.Append(" pc on pc.pessoa_id = p.id ")

		' The status and person filters are added to the join condition on pc, which has the same
		' effect as filtering rows.
		If Not stuFILTRO.PessoasDesligadas Then
			strSQL.Append(" AND p.estado <> ")
			strSQL.Append(CInt(TipoEstadoPessoa.Desligado))	' estado = 3 ->pessoa desligada no clube
		End If

		If stuFILTRO.Pessoa > 0 Then
			strSQL.Append(" and p.id = ")
			strSQL.Append(stuFILTRO.Pessoa.ToString)
		End If

		If stuFILTRO.TurmaID > 0 Then
			strSQL.Append(" inner join pessoas_turmas pt on pt.pessoa_id = p.id and pt.turma_id = ")
			strSQL.Append(stuFILTRO.TurmaID.ToString)
		End If
		' The outer query t lets the computed alias dias be used in the where clause below.
		strSQL.Append(") t")

		' Maior maps to >= and Menor to <=; for example, DiasAtraso 30 with Maior keeps people
		' whose oldest overdue installment is at least 30 days old.
		If stuFILTRO.DiasAtraso > 0 Then
			strSQL.Append(" where dias ")
			Select Case stuFILTRO.TipoOperador
				Case TOperadorContasReceber.Igual
					strSQL.Append(" = ")
				Case TOperadorContasReceber.Maior
					strSQL.Append(" >= ")
				Case TOperadorContasReceber.Menor
					strSQL.Append(" <= ")
			End Select
			' concatena os dias de atraso
			strSQL.Append(stuFILTRO.DiasAtraso.ToString)
		End If

		' Ordering by valor here uses totals before payments are subtracted, so that case is
		' sorted again at the end.
		Select Case stuFILTRO.Ordenar
			Case ContasReceberAtrasoOrdem.Matricula
				strSQL.Append(" order by n_folha ")
			Case ContasReceberAtrasoOrdem.Nome
				strSQL.Append(" order by nome ")
			Case ContasReceberAtrasoOrdem.ValorEmAtraso
				strSQL.Append(" order by valor ")
		End Select
		If stuFILTRO.Decrescente Then strSQL.Append(" desc ")

		TabelaDatas = objCONSULTA.RetornaTabela(strSQL.ToString, 0, False)

		' cria a tabela que será retornada
		minhaTABELA = New DataTable()

		minhaTABELA.Columns.Add("id", GetType(Int32))
		minhaTABELA.Columns.Add("n_folha", GetType(String))
		minhaTABELA.Columns.Add("nome", GetType(String))
		minhaTABELA.Columns.Add("valor", GetType(Double))
		minhaTABELA.Columns.Add("telefone", GetType(String))
		minhaTABELA.Columns.Add("celular", GetType(String))
		minhaTABELA.Columns.Add("email", GetType(String))
		minhaTABELA.Columns.Add("classificacao", GetType(String))
		' dias is stored as text whatever numeric type the dialect returns.
		minhaTABELA.Columns.Add("dias", GetType(String))

		' Values are copied by source column name into positions that match the order in which the
		' columns were added above.
		For Each dRow As DataRow In TabelaDatas.Rows
			novaLinha = minhaTABELA.NewRow()
			With novaLinha
				.Item(0) = dRow.Item("id")
				.Item(1) = dRow.Item("n_folha")
				.Item(2) = dRow.Item("nome")
				.Item(3) = dRow.Item("valor")
				.Item(4) = dRow.Item("telefone")
				.Item(5) = dRow.Item("celular")
				.Item(6) = dRow.Item("email")
				.Item(7) = dRow.Item("classificacao")
				.Item(8) = dRow.Item("dias")
			End With
			minhaTABELA.Rows.Add(novaLinha)
		Next
#Region "Adiciona valor pago total de vencimentos anteriores a hoje."

		' Reuses the builder. This query repeats the receivable filters (service type, product
		' type, service, product, due before today, unpaid) but not the person, classification,
		' class or status filters; rows are matched by person id later, so people who are not in
		' the report are ignored.
		strSQL.Length = 0
		strSQL.Append("select cr.pessoa_id, sum(crp.pagto_valor) total_pago ")
		strSQL.Append("from contas_receber cr inner join contas_receber_pagtos crp on crp.conta_receber_id = cr.id ")
		If stuFILTRO.TipoServicoID > 0 Then
			strSQL.Append(" inner join servicos on servicos.tipo_servico_id =  ")
			strSQL.Append(stuFILTRO.TipoServicoID.ToString())
			strSQL.Append(" and servicos.id = cr.servico_id ")
		End If
		If stuFILTRO.TipoProdutoID > 0 Then
			strSQL.Append(" inner join produtos on produtos.tipo_produto_id =  ")
			strSQL.Append(stuFILTRO.TipoProdutoID.ToString())
			strSQL.Append(" and produtos.id = cr.produto_id ")
		End If
		strSQL.Append("where cr.vencimento < ")
		strSQL.Append(cnnBanco.DataSQL(Date.Now.Date))
		strSQL.Append(" and quitado = ")
		strSQL.Append(cnnBanco.BooleanSQL(False))
		If stuFILTRO.Servico > 0 Then strSQL.Append(" and cr.servico_id = " & stuFILTRO.Servico.ToString)
		If stuFILTRO.ProdutoID > 0 Then strSQL.Append(" and cr.produto_id = " & stuFILTRO.ProdutoID.ToString)
		strSQL.Append(" group by cr.pessoa_id ")

		Dim tabelaPagtos As DataTable = objCONSULTA.RetornaTabela(strSQL.ToString(), 0, False)

		' For each report row, the matching payment row is found by person id and its total is
		' subtracted. For example, an overdue sum of 150.00 with payments of 40.00 gives 110.00,
		' which is written back into the Double column as a two-decimal string.
		For L = 0 To minhaTABELA.Rows.Count - 1
			For J = 0 To tabelaPagtos.Rows.Count - 1
				If CInt(tabelaPagtos.Rows(J).Item("pessoa_id")) = CInt(minhaTABELA.Rows(L).Item("id")) Then
					Dim vlrCr As Double
					vlrCr = CDbl(minhaTABELA.Rows(L).Item("valor"))
					vlrCr = vlrCr - CDbl(tabelaPagtos.Rows(J).Item("total_pago"))
					minhaTABELA.Rows(L).Item("valor") = vlrCr.ToString("0.00")
				End If
			Next
		Next

#End Region
		' DefaultView.ToTable returns a new table in the view's sort order, so the value ordering
		' reflects the amounts after payments.
		If stuFILTRO.Ordenar = ContasReceberAtrasoOrdem.ValorEmAtraso Then
			Dim vw As DataView = minhaTABELA.DefaultView
			If stuFILTRO.Decrescente Then
				minhaTABELA.DefaultView.Sort = "valor desc"
			Else
				minhaTABELA.DefaultView.Sort = "valor"
			End If
			Return minhaTABELA.DefaultView.ToTable()
		Else
			' Orderings by registration number or name do not depend on valor, so the SQL order is
			' kept.
			Return minhaTABELA
		End If

	End Function

	''' <param name="Dados">Informações que serão usadas para preencher o recibo</param>
	''' <param name="ModoContasPagar">Se esta propriedade receber true as informações que 
	''' serão usadas para preencher os dados do credor. Este recurso está disponível apenas 
	''' no contas a pagar. Se estiver em true será verificado o campo ContasPagar.Credor.Nome 
	''' em caso de valor diferente de string.empty a função entenderá que foi pedido um 
	''' recibo de contas a pagar e irá usar as informações do crdedor.</param>
	Public Function PagamentoReciboConvencional(ByVal Dados As stuRECIBO, Optional ByVal ModoContasPagar As Boolean = False) As DataTable
		Dim L As Integer
		' Each index from 0 to 14 fills the output column at the same position, from NRecibo to
		' DataPagto; slots that are never assigned stay Nothing.
		Dim strTexto(14) As String
		Dim dblTotal As Double
		Dim tabelaVECTO As DataTable
		Dim CampoCpf, FecharRecibo As String
		Dim campoExibirNumeros As String
		Dim R, C, N As Integer
		Dim novaLinha As DataRow
		Dim campoIncluirObservacao As String
		Dim OcultarDadosEmpresa As String

		' Configuration values are compared to "true" case-insensitively, so LerConfig must return
		' a non-null string here.
		OcultarDadosEmpresa = minhaSESSAO.LerConfig("CampoOcultarDadosEmpresa")
		campoIncluirObservacao = minhaSESSAO.LerConfig("CampoIncluirObservacao")

		' Hiding company data blanks the issuer fields, so the address block is empty and the city
		' is left out of the date line.
		If OcultarDadosEmpresa.ToLower.Equals("true") Then
			Dados.Endereco = String.Empty
			Dados.Cidade = String.Empty
			Dados.Estado = String.Empty
			Dados.Fone = String.Empty
			Dados.CnpjCPF = String.Empty
		Else
			If Dados.Endereco Is Nothing Then Dados.Endereco = String.Empty
			If Dados.Cidade Is Nothing Then Dados.Cidade = String.Empty
			If Dados.Estado Is Nothing Then Dados.Estado = String.Empty
			If Dados.Fone Is Nothing Then Dados.Fone = String.Empty
			If Dados.CnpjCPF Is Nothing Then Dados.CnpjCPF = String.Empty
		End If
		' corrige para não aparecer null
		If Dados.MatriculaAluno Is Nothing Then Dados.MatriculaAluno = String.Empty
		If Dados.NomeAluno Is Nothing Then Dados.NomeAluno = String.Empty
		If Dados.NomeEmpresa Is Nothing Then Dados.NomeEmpresa = String.Empty

		' Creditor fields are also set to empty because the payables branches call Trim on them,
		' which would fail on Nothing.
		If Dados.CidadeCredor Is Nothing Then Dados.CidadeCredor = String.Empty
		If Dados.CnpjCredor Is Nothing Then Dados.CnpjCredor = String.Empty
		If Dados.EnderecoCredor Is Nothing Then Dados.EnderecoCredor = String.Empty
		If Dados.EstadoCredor Is Nothing Then Dados.EstadoCredor = String.Empty
		If Dados.FoneCredor Is Nothing Then Dados.FoneCredor = String.Empty

		If Dados.Observacoes Is Nothing Then Dados.Observacoes = String.Empty

		If Dados.RG Is Nothing Then Dados.RG = String.Empty

		Dim objNumExtenso As New Comum.NumeroExtenso(minhaSESSAO)

		If Not Dados.ServicoVectoValor Is Nothing Then
			' The total adds ValorPago from index 1 onward; element 0 is not summed. For example,
			' values 0, 50 and 30 give 80.
			For N = 1 To (Dados.ServicoVectoValor.Length - 1)
				dblTotal += CDbl(Dados.ServicoVectoValor(N).ValorPago)
			Next
		End If

		' mantém os dados que serão copiados para preencher as linhas da
		' tabela que será retornada

		campoExibirNumeros = minhaSESSAO.LerConfig("CampoOcultarNumeros")

		strTexto(0) = minhaSESSAO.TraduzPalavra("RECIBO", False, False)

		' The receipt number is appended unless CampoOcultarNumeros is "true".
		If Not campoExibirNumeros.ToLower = "true" Then strTexto(0) += " Nro " & Dados.NroRecibo

		Dim moedaLocal() As String = Comum.modPUBLICO.RetornaMoedaLocal()
		' Element 2 of the local currency array prefixes the total, which is formatted with two
		' decimals.
		strTexto(1) = moedaLocal(2) & " " & dblTotal.ToString("0.00")
		strTexto(2) = Dados.MatriculaAluno
		strTexto(3) = Dados.NomeAluno
		strTexto(4) = Dados.RG
		strTexto(5) = Dados.Frase

		If campoIncluirObservacao.ToLower.Equals("true") Then strTexto(5) += " " & Dados.Observacoes

		' In payables mode the Empresa column takes NomeAluno instead of the company name.
		If ModoContasPagar = False Then strTexto(6) = Dados.NomeEmpresa Else strTexto(6) = Dados.NomeAluno

		' Slot 7 is the address block: document number, address, phone, city and state, each added
		' only when not blank, from the creditor fields in payables mode. With a phone and a state
		' but a blank city, the result is "phone - state", because the separator before the state
		' checks phone or city.
		If If(ModoContasPagar, Dados.CnpjCredor, Dados.CnpjCPF).Trim.Length > 0 Then
			If ModoContasPagar = False Then strTexto(7) = Dados.CnpjCPF & vbNewLine Else strTexto(7) = Dados.CnpjCredor & vbNewLine
		End If

		If If(ModoContasPagar, Dados.EnderecoCredor, Dados.Endereco).Trim.Length > 0 Then
			If ModoContasPagar = False Then strTexto(7) += Dados.Endereco & vbNewLine Else strTexto(7) += Dados.EnderecoCredor & vbNewLine
		End If

		If If(ModoContasPagar, Dados.FoneCredor, Dados.Fone).Trim.Length > 0 Then
			If ModoContasPagar = False Then
				strTexto(7) += Dados.Fone
				If Dados.Cidade.Trim.Length > 0 Then strTexto(7) += " - "
			Else
				strTexto(7) += Dados.FoneCredor
				If Dados.CidadeCredor.Trim.Length > 0 Then strTexto(7) += " - "
			End If
		End If

		If ModoContasPagar = False Then
			If Dados.Cidade.Trim.Length > 0 Then strTexto(7) += Dados.Cidade
		Else
			If Dados.CidadeCredor.Trim.Length > 0 Then strTexto(7) += Dados.CidadeCredor
		End If

		If ModoContasPagar = False Then
			If Dados.Estado.Trim.Length > 0 Then
				If Dados.Fone.Trim.Length > 0 Or Dados.Cidade.Trim.Length > 0 Then strTexto(7) += " - "
				strTexto(7) += Dados.Estado
			End If
		Else
			If Dados.EstadoCredor.Trim.Length > 0 Then
				If Dados.FoneCredor.Trim.Length > 0 Or Dados.CidadeCredor.Trim.Length > 0 Then strTexto(7) += " - "
				strTexto(7) += Dados.EstadoCredor
			End If
		End If

		' The Usuario column holds the name of the logged-in user.
		strTexto(8) = minhaSESSAO.DadosUsuario.Nome

		If Not Dados.ServicoVectoValor Is Nothing Then
			' Only entries with a non-blank Descricao contribute. Each one adds one line to the
			' description, due date, value, payment type and payment date slots, so the lines stay
			' aligned across columns. Descricao must not be Nothing.
			For N = 0 To (Dados.ServicoVectoValor.Length - 1)
				' adiciona informações dos vencimentos
				If Dados.ServicoVectoValor(N).Descricao.Trim <> "" Then
					If N = 0 Then
						' adiciona o texto de quitação no primeiro recibo
						' já que este texto pode ter multiplas linhas
						strTexto(9) += Dados.ServicoVectoValor(N).Descricao & vbNewLine
					Else
						strTexto(9) += "- " & Dados.ServicoVectoValor(N).Descricao & vbNewLine
					End If
					strTexto(10) += Dados.ServicoVectoValor(N).Vencimento & vbNewLine
					strTexto(11) += Dados.ServicoVectoValor(N).ValorPago & vbNewLine
					strTexto(13) += Dados.ServicoVectoValor(N).Especie & vbNewLine
					strTexto(14) += Dados.ServicoVectoValor(N).DataPagamento & vbNewLine
				End If
			Next
		End If

		' Place-and-date line: the city and a comma when present, then the two-digit day, the
		' translated "de", the month name, "de" again and the four-digit year.
		If Dados.Cidade.Trim.Length > 0 Then strTexto(12) = Dados.Cidade & ", "
		strTexto(12) += Now.Date.Day.ToString("00") & " " & minhaSESSAO.TraduzPalavra("de", False, False) & " " & Comum.modPUBLICO.RetornaMesExtenso(minhaSESSAO, Now.Date.Month)
		strTexto(12) += " " & minhaSESSAO.TraduzPalavra("de", False, False) & " " & Now.Date.Year.ToString("0000")

		' cria a tabela que será retornada
		tabelaVECTO = New DataTable()
		' The columns are untyped (String) and follow the strTexto index order, because Rows.Add
		' assigns the array by position.
		With tabelaVECTO.Columns
			.Add("NRecibo")
			.Add("TotalRecibo")
			.Add("Matricula")
			.Add("Nome")
			.Add("RG")
			.Add("Texto")
			.Add("Empresa")
			.Add("Endereco")
			.Add("Usuario")
			.Add("ServicoDescricao")
			.Add("ServicoVencto")
			.Add("ServicoValor")
			.Add("Cidade")
			.Add("TipoPagto")
			.Add("DataPagto")
		End With
		' Adds one identical row per copy; NroVias of zero or less gives a table with no rows.
		For L = 1 To Dados.NroVias
			tabelaVECTO.Rows.Add(strTexto)
		Next

		' Via is added after the rows exist, so it starts null and is then numbered from 1; for
		' example, NroVias 2 gives rows with Via 1 and Via 2.
		tabelaVECTO.Columns.Add("Via", GetType(Int32))
		For L = 1 To tabelaVECTO.Rows.Count
			tabelaVECTO.Rows(L - 1).Item("Via") = L
		Next

		Return tabelaVECTO

	End Function

#End Region

End Class
