Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Text
Imports Stimulsoft.Report
Imports System.Runtime.Serialization.Formatters.Binary
Imports Galnelia.Comum
Partial Public Class Relatorios

    ''' <summary>
    ''' Filter input for DtRelLiberacoesManuais. A HoraInicial of Date.MaxValue means no time
    ''' filter, and a UsuarioId or TipoLiberacao of -1 means no user or type filter.
    ''' ListaEquipamentosId is always applied and is expected to hold at least one id.
    ''' </summary>
    Public Class DadosRelLiberacoesManuais
        Public Property DataInicial As DateTime
        Public Property DataFinal As DateTime
        Public Property HoraInicial As DateTime
        Public Property HoraFinal As DateTime
        Public Property ListaEquipamentosId As List(Of Integer)
        Public Property TipoLiberacao As Short
        Public Property UsuarioId As Integer

    End Class

    ''' <summary>
    ''' Result of a report builder: the rows, a subtitle describing the filters in use, and the logo
    ''' to print.
    ''' </summary>
    Public Structure stuRELATORIO
        Public DT As DataTable
        Public Subtitulo As String
        Public Logo As Image
    End Structure

    ''' <summary>
    ''' Builds the SQL and the subtitle side by side. Each optional filter adds its where clause and
    ''' its subtitle segment in the same block, so the subtitle always describes exactly the filters
    ''' that were applied.
    ''' </summary>
    Function DtRelLiberacoesManuais(dadosRelatorio As DadosRelLiberacoesManuais) As stuRELATORIO
        Dim dr As DataRow
        Dim cm As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim RETORNO As New stuRELATORIO
        Dim cmdSQL As New StringBuilder
        Dim usr As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim strSubTitulo = New StringBuilder()

        ' The CASE turns the stored numeric code into a label. The enum values are written as
        ' numeric literals, so they must match the codes stored in tipo_liberacao. A code outside
        ' the three cases yields NULL, since there is no ELSE.
        cmdSQL.Append("SELECT lm.id, data, hora, eq.descricao equipamento, ")
        cmdSQL.Append("CASE tipo_liberacao ")
        cmdSQL.Append("WHEN ")
        cmdSQL.Append(CByte(Galnelia.Comum.LiberacoesManuais.TipoLiberacao.Unica))
        cmdSQL.Append(" THEN 'Única' ")
        cmdSQL.Append("WHEN ")
        cmdSQL.Append(CByte(Galnelia.Comum.LiberacoesManuais.TipoLiberacao.Continua))
        cmdSQL.Append(" THEN 'Continua' ")
        cmdSQL.Append("WHEN ")
        cmdSQL.Append(CByte(Galnelia.Comum.LiberacoesManuais.TipoLiberacao.Cancelamento))
        cmdSQL.Append(" THEN 'Cancelamento' END tipo_liberacao, ")
        cmdSQL.Append("us.nome usuario ")
        cmdSQL.Append("FROM liberacoes_manuais lm ")
        cmdSQL.Append("INNER JOIN equipamentos eq ON eq.id = lm.equipamento_id ")
        cmdSQL.Append("INNER JOIN usuarios us ON us.id = lm.usuario_id ")
        ' The date range is inclusive at both ends, because BETWEEN is used.
        cmdSQL.Append("WHERE data BETWEEN ")
        cmdSQL.Append(cm.DataSQL(dadosRelatorio.DataInicial))
        cmdSQL.Append(" AND ")
        cmdSQL.Append(cm.DataSQL(dadosRelatorio.DataFinal))
        cmdSQL.Append(" AND equipamento_id IN (")
        ' Each id is followed by a comma. For example, ids {3, 7} give "3,7,", and the next step
        ' removes the last comma to give "3,7)". With no ids, the removal would strike the last
        ' comma elsewhere in the statement.
        For Each equipamentoId In dadosRelatorio.ListaEquipamentosId
            cmdSQL.Append(equipamentoId)
            cmdSQL.Append(",")
        Next
        ' This overload replaces only within the one character at the last comma's index, so
        ' earlier commas in the SELECT list are untouched.
        cmdSQL.Replace(",", "", cmdSQL.ToString().LastIndexOf(","), 1)
        cmdSQL.Append(")")

        ' The subtitle always starts with the period, for example "Período: 01/03/2024 até
        ' 31/03/2024". Each filter below adds a ". Label: value" segment after it.
        strSubTitulo.Append(minhaSESSAO.TraduzPalavra("Período"))
        strSubTitulo.Append(": ")
        strSubTitulo.Append(dadosRelatorio.DataInicial.ToString("dd/MM/yyyy"))
        strSubTitulo.Append(" ")
        strSubTitulo.Append(minhaSESSAO.TraduzPalavra("até").ToLower())
        strSubTitulo.Append(" ")
        strSubTitulo.Append(dadosRelatorio.DataFinal.ToString("dd/MM/yyyy"))

        ' Date.MaxValue is the sentinel for no time filter. HoraFinal is read only when
        ' HoraInicial is set. The hora column is compared with the numbers that Segundos derives
        ' from each time-of-day string.
        If dadosRelatorio.HoraInicial <> Date.MaxValue Then
            cmdSQL.Append(" AND hora BETWEEN ")
            cmdSQL.Append(Galnelia.Comum.modPUBLICO.Segundos(dadosRelatorio.HoraInicial.TimeOfDay.ToString()))
            cmdSQL.Append(" AND ")
            cmdSQL.Append(Galnelia.Comum.modPUBLICO.Segundos(dadosRelatorio.HoraFinal.TimeOfDay.ToString()))

            strSubTitulo.Append(". ")
            strSubTitulo.Append(minhaSESSAO.TraduzPalavra("Horário"))
            strSubTitulo.Append(": ")
            ' TimeOfDay appends as a TimeSpan string, such as "08:30:00", so the date part of
            ' HoraInicial and HoraFinal is ignored.
            strSubTitulo.Append(dadosRelatorio.HoraInicial.TimeOfDay)
            strSubTitulo.Append(" ")
            strSubTitulo.Append(minhaSESSAO.TraduzPalavra("até").ToLower())
            strSubTitulo.Append(" ")
            strSubTitulo.Append(dadosRelatorio.HoraFinal.TimeOfDay)
        End If

        ' The us join matches lm.usuario_id, so filtering on us.id restricts the rows to releases
        ' made by that user. The subtitle shows the name that RetornaNome returns.
        If dadosRelatorio.UsuarioId <> -1 Then
            cmdSQL.Append(" AND us.id = ")
            cmdSQL.Append(dadosRelatorio.UsuarioId)

            strSubTitulo.Append(". ")
            strSubTitulo.Append(minhaSESSAO.TraduzPalavra("Usuário"))
            strSubTitulo.Append(": ")
            strSubTitulo.Append(usr.RetornaNome(dadosRelatorio.UsuarioId))
        End If

        ' The Short is cast back to the enum only to obtain its description for the subtitle. The
        ' SQL compares the raw number.
        If dadosRelatorio.TipoLiberacao <> -1 Then
            cmdSQL.Append(" AND tipo_liberacao = ")
            cmdSQL.Append(dadosRelatorio.TipoLiberacao)

            strSubTitulo.Append(". ")
            strSubTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Liberação"))
            strSubTitulo.Append(": ")
            strSubTitulo.Append(modPUBLICO.RetornaDescricaoValorEnum(CType(dadosRelatorio.TipoLiberacao, Galnelia.Comum.LiberacoesManuais.TipoLiberacao)))
        End If

        ' Only the date is ordered, so rows that share a date come back in no guaranteed hour
        ' order.
        cmdSQL.Append(" ORDER BY data")

        Dim dt As DataTable = cm.RetornaTabela(cmdSQL.ToString(), 0)

        ' The stored seconds are replaced by text from HoraSegundos. The new column is added and
        ' filled before "hora" is removed, because the loop reads "hora".
        dt.Columns.Add("hora_formatada", GetType(String))
        dt.Columns("hora_formatada").AllowDBNull = True

        For Each dr In dt.Rows
            dr("hora_formatada") = Galnelia.Comum.modPUBLICO.HoraSegundos(dr("hora"))
        Next
        dt.Columns.Remove("hora")

        RETORNO.DT = dt
        RETORNO.Subtitulo = strSubTitulo.ToString()
        ' The logo always comes from RetornaLogo(1), whatever the filters are.
        Dim Empres As New Galnelia.Clube.Empresas(minhaSESSAO, False, False)
        RETORNO.Logo = Empres.RetornaLogo(1)

        Return RETORNO
    End Function

    ''' <summary>
    ''' Fits Campo to a width taken from Formato. When ForcarFormatoTexto is set, Formato holds the
    ''' width as a number: Formato "5" with "ab" gives "ab   ". A numeric mask pads with zeros on
    ''' the left: "0000" with "12" gives "0012", because TryParse yields 0 and the mask length is
    ''' used. Text that is too long keeps its rightmost digits: "000" with "12345" gives "345".
    ''' Other masks truncate or pad with spaces on the right: "XXXX" with "abcdef" gives "abcd".
    ''' </summary>
    Private Function Formatar(ByVal Campo As Object, ByVal Formato As String, Optional ByVal ForcarFormatoTexto As Boolean = False) As String
        'Esta função formata uma string

        Dim aux As Integer = 0
        Dim Dif As Integer
        If ForcarFormatoTexto Then
            ' If Formato is not a number, aux stays 0, so Dif becomes minus the length of Campo,
            ' which sends the value down the truncating branch.
            Integer.TryParse(Formato, aux)
            Dif = aux - CStr(Campo).Length
        Else
            Dif = Formato.Length - CStr(Campo).Length
        End If

        Dim Retorno As String
        If IsNumeric(Formato) And ForcarFormatoTexto = False Then
            aux = 0
            Integer.TryParse(Formato, aux)
            If aux = 0 Then aux = Formato.Length
            If Dif < 0 Then
                Retorno = CStr(Campo).Substring(Dif * -1, aux)
            Else
                Retorno = CStr(Campo).PadLeft(aux, "0"c)
            End If
        Else
            If Dif < 0 Then
                Retorno = CStr(Campo).Substring(0, CStr(Campo).Length + Dif) 'Dif é negativo e resta a diferença na string
            Else
                If ForcarFormatoTexto Then
                    Retorno = CStr(Campo).PadRight(Formato)            'Completa com espaços em branco a str até atingir o tamanho desejado
                Else
                    Retorno = CStr(Campo).PadRight(Formato.Length)            'Completa com espaços em branco a str até atingir o tamanho desejado
                End If
            End If
        End If
        Return Retorno
    End Function

    ''' <summary>
    ''' Checks three optional date ranges in a fixed order: validity, then birthday, then inclusion.
    ''' It returns the first failure it finds. A range is checked only when neither end is the empty
    ''' input mask.
    ''' </summary>
    Private Function Pessoas_Valida_Datas(ByVal DADOS As stuREL_PESSOAS) As ResultadoListagemPessoas
        If DADOS.validade_ini <> "__/__/____" And DADOS.validade_fim <> "__/__/____" Then
            If Not IsDate(DADOS.validade_ini) Then Return ResultadoListagemPessoas.ValidosIniInvalido
            If Not IsDate(DADOS.validade_fim) Then Return ResultadoListagemPessoas.ValidosFimInvalido
            If Date.Parse(DADOS.validade_ini) > Date.Parse(DADOS.validade_fim) Then Return ResultadoListagemPessoas.ValidosIniMaiorFim
        End If

        If DADOS.aniversario_ini <> "__/__" And DADOS.aniversario_fim <> "__/__" Then
            ' Birthdays are day/month only, so the current year is appended before parsing. For
            ' example, "15/03" becomes "15/03/" plus the year. A range that crosses the year end,
            ' such as "20/12" to "05/01", therefore returns AniversarioIniMaiorFim, and "29/02"
            ' fails outside leap years.
            If Not IsDate(DADOS.aniversario_ini & "/" & Date.Today.Year) Then Return ResultadoListagemPessoas.AniversarioIniInvalido
            If Not IsDate(DADOS.aniversario_fim & "/" & Date.Today.Year) Then Return ResultadoListagemPessoas.AniversarioFimInvalido
            If Date.Parse(DADOS.aniversario_ini & "/" & Date.Today.Year) > Date.Parse(DADOS.aniversario_fim & "/" & Date.Today.Year) Then Return ResultadoListagemPessoas.AniversarioIniMaiorFim
        End If

        If DADOS.inclusao_inicio <> "__/__/____" And DADOS.inclusao_fim <> "__/__/____" Then
            If Not IsDate(DADOS.inclusao_inicio) Then Return ResultadoListagemPessoas.InclusaoIniInvalido
            If Not IsDate(DADOS.inclusao_fim) Then Return ResultadoListagemPessoas.InclusaoFimInvalido
            If Date.Parse(DADOS.inclusao_inicio) > Date.Parse(DADOS.inclusao_fim) Then Return ResultadoListagemPessoas.InclusaoIniMaiorFim
        End If

        Return ResultadoListagemPessoas.OK
    End Function

    Public Enum ConsumoTipoOperador As Byte
        Igual
        MenorIgual
        MaiorIgual
    End Enum

    Public Enum ConsumoTipoOrdem As Byte
        Codigo
        Descricao
    End Enum

    ''' <summary>
    ''' When ValorEmAtraso is chosen, DtContasReceberEmAtraso sorts again after payments are
    ''' subtracted, so the order follows the net amount.
    ''' </summary>
    Public Enum ContasReceberAtrasoOrdem
        Nome
        Matricula
        ValorEmAtraso
    End Enum

    ''' <summary>
    ''' Codes returned by Pessoas_Valida_Datas and carried in stuLISTAPESSOAS.resultado.
    ''' </summary>
    Public Enum ResultadoListagemPessoas
        OK
        ValidosIniInvalido
        ValidosFimInvalido
        ValidosIniMaiorFim
        AniversarioIniInvalido
        AniversarioFimInvalido
        AniversarioIniMaiorFim
        InclusaoIniInvalido
        InclusaoFimInvalido
        InclusaoIniMaiorFim
        FalhaAoAcessarRTF
    End Enum

    ''' <summary>
    ''' In DtContasReceberEmAtraso, Maior maps to &gt;= and Menor maps to &lt;=, so both include the
    ''' given number of days.
    ''' </summary>
    Public Enum TOperadorContasReceber
        Maior
        Menor
        Igual
    End Enum

    Public Enum TipoDataBloqueiosExtras
        Vencimento
        DataInicial
        DataFinal
    End Enum

    Public Enum TipoOrdenacaoContasReceber
        DataPrevisto
        DataRealizado
        Pessoa
        Matricula
        Servico
        NConta
        ValorPrevisto
        ValorRealizado
        Produto
    End Enum

    Public Enum TiposSituacaoFinanceira
        Todos
        SomenteLiberados
        SomenteBloqueados
    End Enum

    Public Structure stuFILTROS_CONSUMO
        Public Estoque As Double
        Public EstoqueOperador As ConsumoTipoOperador
        Public Preco As Double
        Public PrecoOperador As ConsumoTipoOperador
        Public ProdutoNome As String
        Public ProdutoID As Integer
        Public TipoProdutoNome As String
        Public TipoProdutoID As Integer
        Public SomenteProdutosParaReposicao As Boolean
        Public FluxoEstoqueDataIni As Date
        Public FluxoEstoqueDataFim As Date
        Public FluxoEstoqueUsuarioCriacaoNome As String
        Public FluxoEstoqueUsuarioCriacaoID As Integer
        Public Ordenacao As ConsumoTipoOrdem
    End Structure

    ''' <summary>
    ''' Filter for DtContasReceberEmAtraso. Each id field that is zero or less applies no filter.
    ''' DiasAtraso above zero enables the days comparison chosen by TipoOperador. When
    ''' PessoasDesligadas is False, people in the Desligado state are left out.
    ''' </summary>
    Public Structure stuFILTRO_CONTA_RECEBER_ATRASO
        Public Pessoa As Integer
        Public Classificacao As Integer
        Public Servico As Integer
        Public Decrescente As Boolean
        Public Ordenar As ContasReceberAtrasoOrdem
        Public TurmaID As Integer
        Public TipoServicoID As Integer
        Public ProdutoID As Integer
        Public TipoProdutoID As Integer
        Public DiasAtraso As Integer
        Public TipoOperador As TOperadorContasReceber
        Public PessoasDesligadas As Boolean
    End Structure

    Public Structure stuLISTAPESSOAS
        Public dt As DataTable
        Public resultado As ResultadoListagemPessoas
        Public logo As Image
    End Structure

    Public Structure stuREL_VEICULOS
        Public Placa As String
        Public Marca As String
        Public Modelo As String
        Public Cor As String
        Public PessoaID
        Public PessoaNome As String
        Public EmpresaID As Integer
        Public EmpresaNome As String
        Public ClassificacaoID As Integer
        Public ClassificacaoNome As String
    End Structure

    ''' <summary>
    ''' The date fields hold masked text. "__/__/____" and "__/__" mark an end left blank, which
    ''' Pessoas_Valida_Datas skips.
    ''' </summary>
    Public Structure stuREL_PESSOAS
        Public n_identificador As String
        Public nome As String
        Public empresa_id As Integer
        Public classificacao_id As Integer
        Public filtro1_id As Integer
        Public filtro2_id As Integer
        Public filtro3_id As Integer
        Public filtro4_id As Integer
        Public filtro5_id As Integer
        Public situacao As Integer
        Public horarios_id As Integer
        Public nivel_id As Integer
        Public validade_ini As String
        Public validade_fim As String
        Public aniversario_ini As String
        Public aniversario_fim As String
        Public inclusao_inicio As String
        Public inclusao_fim As String
        Public obs As String
        Public placa As String
        Public ordem As Byte
        Public TurmaID As Integer
        Public situacaoFinanceira As TiposSituacaoFinanceira
    End Structure

    ''' <summary>
    ''' Input for PagamentoReciboConvencional. NroVias sets how many identical copy rows are
    ''' produced. The Credor fields are used in place of the company fields in payables mode.
    ''' </summary>
    Public Structure stuRECIBO
        Public NomeEmpresa As String
        Public CnpjCPF As String
        Public Endereco As String
        Public Cidade As String
        Public Estado As String
        Public Fone As String
        Public NroRecibo As Integer
        Public DataPagto As DateTime
        Public ServicoVectoValor() As stuLISTA_SERVICO
        Public MatriculaAluno As String
        Public NomeAluno As String
        Public RG As String
        Public Classificacao As String
        Public NroVias As Integer
        Public Frase As String
        Public CnpjCredor As String
        Public EnderecoCredor As String
        Public CidadeCredor As String
        Public EstadoCredor As String
        Public FoneCredor As String
        Public Salto As Integer
        Public Observacoes As String
    End Structure

    ''' <summary>
    ''' All fields are text because they are written line by line into the receipt columns.
    ''' ValorPago is converted with CDbl when the total is summed.
    ''' </summary>
    Public Structure stuLISTA_SERVICO
        Public Descricao As String
        Public Vencimento As String
        Public ValorPago As String
        Public Especie As String
        Public DataPagamento As String
    End Structure

    ''' <summary>
    ''' Signatures of the Relatorios events UltimoRegistroID and GeraAviso, each of which passes a
    ''' single integer id.
    ''' </summary>
    Public Delegate Sub UltimoRegistroIDEventHandler(ByVal id As Integer)
    Public Delegate Sub GeraAvisoEventHandler(ByVal id As Integer)

    ''' <summary>
    ''' Trims the text, fits it to exactly Tamanho characters, and then removes accents. When
    ''' centred with Tamanho 10, "abcd" starts at 5 - 2 = 3, giving "   abcd   ". Text at least as
    ''' wide as Tamanho is cut and starts at 0. When not centred, "abc" with Tamanho 5 becomes "abc
    ''' ".
    ''' </summary>
    Private Function FormataTexto(ByVal Texto As String, ByVal Tamanho As Integer, Optional ByVal Centralizar As Boolean = False) As String
        Texto = Texto.Trim
        If Centralizar Then
            Dim retorno As String = ""
            Dim inicio As Integer = 0
            inicio = CInt(Math.Floor(Tamanho / 2))
            inicio -= CInt(Math.Floor(Texto.Length / 2))

            If Texto.Trim.Length >= Tamanho Then
                'se o texto é maior ou igual que a largura, corta o mesmo
                'no tamanho desejado
                Texto = Texto.Substring(0, Tamanho)
                inicio = 0
            End If

            retorno = StrDup(Tamanho, " "c)
            retorno = retorno.Insert(inicio, Texto)
            retorno = retorno.Substring(0, Tamanho)

            Texto = retorno
        Else
            'adiciona espaços até o tamanho desejado
            'ate sera menor ou maior que o tamanho
            Texto &= StrDup(Tamanho, " "c)

            'pega somente a parte da string conforme o tamanho desejado
            Texto = Texto.Substring(0, Tamanho)
        End If

        'Retira os acentos
        Return modPUBLICO.Tira_Acentos(Texto)
    End Function

    ''' <summary>
    ''' Opening balance at DataIni: the account's initial balance, minus payables due before
    ''' DataIni, plus receivable payments received before DataIni. For example, 1000 - 300 + 500 =
    ''' 1200. Payables are counted by due date, while receipts are counted by payment date.
    ''' </summary>
    Private Function RetornaSaldoInicialFluxoCaixa(ByVal ContaCorrenteID As Integer, ByVal DataIni As Date) As Double
        Dim vl_sql As New StringBuilder
        Dim ContasCor As New Galnelia.Comum.ContasCorrentes(minhaSESSAO)
        Dim cm As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim RETORNO As Double

        RETORNO = ContasCor.RetornaSaldoInicial(ContaCorrenteID)

        vl_sql.Append("select sum(cp.valor_total) as valor from contas_pagar cp where cp.vencimento < " & cm.DataSQL(DataIni))
        vl_sql.Append(" and cp.conta_corrente_id = " & ContaCorrenteID.ToString)

        Using vl_dr As DataTable = cm.RetornaTabela(vl_sql.ToString)
            ' SUM over no matching rows returns NULL, and that case leaves the balance unchanged.
            If Not vl_dr.Rows(0).Item("valor") Is DBNull.Value Then RETORNO -= vl_dr.Rows(0).Item("valor")
        End Using

        ' The builder is cleared so it can be reused for the receipts query.
        vl_sql.Length = 0
        vl_sql.Append("select sum(crp.pagto_valor) as valor from ")
        vl_sql.Append("contas_receber_pagtos crp ")
        vl_sql.Append("inner join contas_receber cr on crp.conta_receber_id = cr.id ")
        vl_sql.Append("where crp.conta_corrente_id = " & ContaCorrenteID.ToString)
        vl_sql.Append(" and crp.pagto_data < " & cm.DataSQL(DataIni))

        Using vl_dr As DataTable = cm.RetornaTabela(vl_sql.ToString)
            If Not vl_dr.Rows(0).Item("valor") Is DBNull.Value Then RETORNO += vl_dr.Rows(0).Item("valor")
        End Using

        Return RETORNO
    End Function

    ''' <summary>
    ''' Applies only when running on the web. Text longer than 100 characters is broken into lines
    ''' of at most 100 characters each, split at the last space in each window. Then every space, in
    ''' any text, becomes "&amp;nbsp". Off the web the text is returned unchanged.
    ''' </summary>
    Private Function ArrumarLinhaWeb(ByVal texto As String) As String
        If minhaSESSAO.RodandoWeb Then
            If texto.Length > 100 Then
                Dim textoTemp As New StringBuilder
                Dim tam As Integer
                Dim i As Integer

                i = 0
                While i < texto.Length
                    If (texto.Length - i) > 100 Then
                        tam = 100
                        ' The scan runs backwards from i+100, which exists because more than 100
                        ' characters remain. For example, with a space at i+90 the line takes 90
                        ' characters. If no space is found, tam stays 100 and the word is cut.
                        For c As Integer = (tam + i) To i Step -1
                            If texto.Substring(c, 1) = " " Then
                                tam = c - i
                                Exit For
                            End If
                        Next
                    Else
                        tam = (texto.Length - i)
                    End If

                    textoTemp.Append(texto.Substring(i, tam))
                    textoTemp.Append(vbCrLf)

                    i += tam
                    ' One space at the break is skipped, so the next line does not start with it.
                    If i < texto.Length AndAlso texto.Substring(i, 1) = " " Then i += 1
                End While

                texto = textoTemp.ToString
            End If

            Return texto.Replace(" ", "&nbsp")
        Else
            Return texto
        End If
    End Function

End Class
