' Provides the setup and button handling for a form of special configuration options that shows
' one panel per option. On load, every option panel is moved to the same point and the
' EQUIPAMENTOS table is scanned to set the tem_* flags for the equipment brands present. Then the
' screen is translated, EncheCombos binds the option list and the other combo boxes (some using
' those flags), and RecebeDados runs last. Concluir calls ConsisteDados and then EnviarDados,
' closes the form with OK and asks the main form to run VerificaOpcoes. Every close, including
' Cancelar, clears objH7X.
Option Strict On
Option Explicit On
Option Infer Off
Imports Galnelia.Comum
Imports System.Text

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

#Region "Rotinas internas do formulario"

    ''' <summary>
    ''' The tem_* flags must already be set by the load handler before this runs. Option codes are
    ''' fixed and rows for missing brands are skipped, so codes and list positions can differ:
    ''' without Henry 7x8x, position 3 holds code 4.
    ''' </summary>
    Private Sub EncheCombos()

        ' Tela
        Dim tabOPCOES As New DataTable
        With tabOPCOES
            .Columns.Add("codigo", GetType(Integer))
            .Columns.Add("nome", GetType(String))

            .Rows.Add(0, DLLSessao.TraduzPalavra("Gerais", False, False))
            .Rows.Add(1, DLLSessao.TraduzPalavra("Caminhos", False, False))
            .Rows.Add(2, DLLSessao.TraduzPalavra("Servidor Online", False, False))

            ' The row is added only when the flag is set, but its code stays 3 either way, so
            ' every row after it keeps its code even though its list position moves.
            If tem_henry7x8x Then
                .Rows.Add(3, "Henry 7x e 8x")
            End If

            .Rows.Add(4, DLLSessao.TraduzPalavra("Filtros de Pessoas", False, False))
            .Rows.Add(5, DLLSessao.TraduzPalavra("Sistemas DVR/NVR", False, False))
            .Rows.Add(6, DLLSessao.TraduzPalavra("Emails", False, False))
            .Rows.Add(7, DLLSessao.TraduzPalavra("Padrões de cadastro", False, False))
            .Rows.Add(8, DLLSessao.TraduzPalavra("Gerenciador de Tarefas", False, False))
            .Rows.Add(9, DLLSessao.TraduzPalavra("Servidor SMS", False, False))
            .Rows.Add(10, DLLSessao.TraduzPalavra("Telas de pessoas", False, False))
            .Rows.Add(11, DLLSessao.TraduzPalavra("Renomear campos", False, False))

            If tem_ihm Then
                .Rows.Add(12, "Tecnibra")
            End If

            If tem_trix Then
                .Rows.Add(13, "Trix")
            End If

            If tem_virdi Then
                .Rows.Add(14, "Proveu")
            End If

            .Rows.Add(15, DLLSessao.TraduzPalavra("Visualizador de Acessos", False, False))
            .Rows.Add(16, "Biometria Galnelia")

            ' TryParse leaves USAR_BIOIT False when the setting is missing or not a boolean, so
            ' "Anviz" is shown then. Both labels use code 17.
            If tem_anviz Then
                Dim USAR_BIOIT As Boolean
                Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), USAR_BIOIT)
                If USAR_BIOIT Then
                    .Rows.Add(17, "BioIT")
                Else
                    .Rows.Add(17, "Anviz")
                End If
            End If

            .Rows.Add(18, DLLSessao.TraduzPalavra("Recibos", False, False))
        End With

        With lstOPCOES
            ' Binding a DataSource can raise SelectedIndexChanged, so the "at" marker is in Tag
            ' only while those binding events fire and is cleared before the real selection.
            .Tag = "at"
            .DataSource = tabOPCOES
            .ValueMember = "codigo"
            .DisplayMember = "nome"
            .Tag = Nothing

            .SelectedIndex = 0
            ' After binding, the index is usually already 0, so setting it again may raise no
            ' event. The direct call makes sure the handler runs for the first entry.
            lstOPCOES_SelectedIndexChanged(Nothing, Nothing)
        End With

        ' The nome column holds the message key used as the combo value, and valor holds the
        ' translated label that is shown.
        Dim tabMSG As New DataTable
        With tabMSG
            .Columns.Add("nome", GetType(String))
            .Columns.Add("valor", GetType(String))

            .Rows.Add("MSG_Acesso_Limit", DLLSessao.TraduzPalavra("Acesso limitado", False, False))
            .Rows.Add("MSG_Acesso_Restr", DLLSessao.TraduzPalavra("Acesso restrito", False, False))
            .Rows.Add("MSG_Aguardar_Rev", DLLSessao.TraduzPalavra("Aguardar revista", False, False))
            .Rows.Add("MSG_Amb_Lotado", DLLSessao.TraduzPalavra("Ambiente lotado", False, False))
            .Rows.Add("MSG_Entrada_Neg", DLLSessao.TraduzPalavra("Entrada negada", False, False))
            .Rows.Add("MSG_Equip_N_Existe", DLLSessao.TraduzPalavra("Equipamento não existe", False, False))
            .Rows.Add("MSG_Fora_Rota", DLLSessao.TraduzPalavra("Fora da rota", False, False))
            .Rows.Add("MSG_Fora_Validade", DLLSessao.TraduzPalavra("Fora da validade", False, False))
            .Rows.Add("MSG_Fora_Horario", DLLSessao.TraduzPalavra("Fora do horário", False, False))
            .Rows.Add("MSG_Liberado", DLLSessao.TraduzPalavra("Liberado", False, False))
            .Rows.Add("MSG_N_Prov_Bloq", DLLSessao.TraduzPalavra("Nº Provisório bloqueado", False, False))
            .Rows.Add("MSG_Nao_encontrado", DLLSessao.TraduzPalavra("Não encontrado", False, False))
            .Rows.Add("MSG_Pessoa_Bloq", DLLSessao.TraduzPalavra("Pessoa bloqueada", False, False))
            .Rows.Add("MSG_Saida_Neg", DLLSessao.TraduzPalavra("Saída negada", False, False))
            .Rows.Add("MSG_Saldo_Indisp", DLLSessao.TraduzPalavra("Saldo indisponível", False, False))
            .Rows.Add("MSG_Senha_Incorreta", DLLSessao.TraduzPalavra("Senha incorreta", False, False))
            .Rows.Add("MSG_Consultar_Finan", DLLSessao.TraduzPalavra("Consultar Financeiro", False, False))
            .Rows.Add("MSG_Pessoa_Deslig", DLLSessao.TraduzPalavra("Pessoa desligada", False, False))
            .Rows.Add("MSG_Bloquear_N_Iden_Com_N_Prov", DLLSessao.TraduzPalavra("Nº Identificador bloqueado, utilizar Nº Provisório", False, False))
        End With

        With cboTIPO_MSG
            .DataSource = tabMSG
            .ValueMember = "nome"
            .DisplayMember = "valor"
            .SelectedIndex = 0
        End With

        ' Classificacao
        Dim objCon As New Consultas(DLLSessao)
        Dim strSqlCON As New StringBuilder
        Dim objUsuario As New Usuarios(DLLSessao)
        With cboCLASSIF
            ' The current text is saved before rebinding so the same entry can be found again by
            ' text. classeDestaque is never set to True here, so the restore block always runs.
            Dim strClassifAtual As String = .Text
            Dim classeDestaque As Boolean = False

            strSqlCON.Append("SELECT ID, DESCRICAO FROM classificacoes")

            Dim restricoesClassif As String = objUsuario.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)

            If restricoesClassif <> "" Then
                ' The base query has no WHERE, so this check always picks " where id in ". The
                ' restriction string is appended as is, so it must already be a valid IN list such
                ' as (3,5).
                Dim temWhere As Boolean = (strSqlCON.ToString.ToLower().Contains("where"))
                If temWhere Then
                    strSqlCON.Append(" and id in ")
                Else
                    strSqlCON.Append(" where id in ")
                End If
                strSqlCON.Append(restricoesClassif)
            End If

            strSqlCON.Append(" ORDER BY DESCRICAO")
            .DataSource = objCon.RetornaTabela(strSqlCON.ToString, 0, False)
            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"
            If classeDestaque = False Then
                .SelectedIndex = .FindStringExact(strClassifAtual)
                If .SelectedIndex = -1 Then
                    .Text = strClassifAtual
                End If
            End If
        End With

        ' empresas
        With cboEMPRESA
            Dim strEmpresaAtual As String = .Text

            ' The same StringBuilder is reused for each query and has to be emptied first, or the
            ' new SELECT would be appended to the classification query.
            strSqlCON.Remove(0, strSqlCON.Length)
            strSqlCON.Append("SELECT ID, NOME FROM empresas")

            Dim restricoesEmpresas As String = objUsuario.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)

            If restricoesEmpresas <> "" Then
                strSqlCON.Append(" where id in ")
                strSqlCON.Append(restricoesEmpresas)
            End If
            strSqlCON.Append(" ORDER BY NOME")

            .DataSource = objCon.RetornaTabela(strSqlCON.ToString, 0, False)
            .DisplayMember = "NOME"
            .ValueMember = "ID"
            ' FindStringExact returns -1 when the saved text is missing from the new list, which
            ' clears the selection. The text is then written back so it is not lost.
            .SelectedIndex = cboEMPRESA.FindStringExact(strEmpresaAtual)
            If .SelectedIndex = -1 Then
                .Text = strEmpresaAtual
            End If
        End With

        ' estado
        With cboESTADO
            ' The items are plain translated strings with no values behind them. If the saved text
            ' matches none of them, the selection stays empty and the text is not restored.
            Dim strEstadoAtual As String = .Text
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Ativo", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Bloqueado", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Livre", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Desligado", False, False))
            .EndUpdate()
            .SelectedIndex = .FindStringExact(strEstadoAtual)
        End With

        ' horario
        With cboHORARIO
            Dim strHoraAtual As String = .Text
            Dim tabHorarios As DataTable
            ' Schedules with id 1 and 2 are left out of the query. A synthetic row with id 1 is
            ' inserted at position 0, so it always appears first despite ORDER BY nome.
            tabHorarios = objCon.RetornaTabela("SELECT ID, nome FROM horarios where id > 2 ORDER BY nome", 0, False)
            Dim r As DataRow = tabHorarios.NewRow
            r("id") = 1
            r("nome") = "<" & DLLSessao.TraduzPalavra("Por Nível de Acesso", False, False) & ">"
            tabHorarios.Rows.InsertAt(r, 0)

            .DataSource = tabHorarios
            .DisplayMember = "NOME"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(strHoraAtual)
            If .SelectedIndex = -1 Then
                .Text = strHoraAtual
            End If
        End With

        ' niveis
        With cboNIVEL
            Dim strNivelAtual As String = .Text
            ' Level id 1 is left out of this list.
            .DataSource = objCon.RetornaTabela("SELECT ID, descricao FROM niveis where id <> 1 ORDER BY descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(strNivelAtual)
            If .SelectedIndex = -1 Then
                .Text = strNivelAtual
            End If
        End With

        'Classificação para inclusão
        With cboCLASSIFICACAO_INCLUIR
            ' Unlike cboCLASSIF, this list is not filtered by the user's classification
            ' restrictions and does not restore previously typed text.
            .DataSource = objCon.RetornaTabela("select id, descricao from classificacoes order by descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        ' CBO equipamentos proprios
        With cboEQUIPAMENTOS
            strSqlCON.Remove(0, strSqlCON.Length)
            strSqlCON.Append("SELECT ID, descricao FROM EQUIPAMENTOS")
            strSqlCON.Append(" ORDER BY descricao")
            .DataSource = objCon.RetornaTabela(strSqlCON.ToString, 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            ' Nothing is preselected, so the combo starts empty even though the list has rows.
            cboEQUIPAMENTOS.SelectedIndex = -1
        End With

        'Qualidade mínima
        Dim tabelaQualidadeMinima As New DataTable

        With tabelaQualidadeMinima
            ' The column is Byte, so each id is converted with CByte to match the column type. The
            ' values run from 1 for Baixa to 3 for Alta.
            .Columns.Add("id", GetType(Byte))
            .Columns.Add("descricao", GetType(String))
            .Rows.Add(CByte(1), DLLSessao.TraduzPalavra("Baixa", False, False))
            .Rows.Add(CByte(2), DLLSessao.TraduzPalavra("Média", False, False))
            .Rows.Add(CByte(3), DLLSessao.TraduzPalavra("Alta", False, False))
        End With

        With cboSECBIO_QUALIDADE_MINIMA
            .DataSource = tabelaQualidadeMinima
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

    End Sub

#End Region

#Region "Botoes do formulario"

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub frmCONFIG_ESPECIAIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every close, both from Cancelar and from Concluir, so objH7X is released
        ' either way.
        objH7X = Nothing
    End Sub

#End Region

#Region "Rotinas de acesso ao banco de dados"

    Private Sub frmCONFIG_ESPECIAIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All option panels share the point (168,12) and overlap in the same spot.
        pnlPASTAS_SISTEMA.Location = New System.Drawing.Point(168, 12)
        pnlGERAIS.Location = New System.Drawing.Point(168, 12)
        pnlCOM_ONLINE.Location = New System.Drawing.Point(168, 12)
        pnlHENRY7X.Location = New System.Drawing.Point(168, 12)
        pnlFILTROS_PESSOAS.Location = New System.Drawing.Point(168, 12)
        pnlDVR.Location = New System.Drawing.Point(168, 12)
        pnlEMAIL.Location = New System.Drawing.Point(168, 12)
        pnlPADROES_CADASTROS.Location = New System.Drawing.Point(168, 12)

        pnlGER_TAREFAS.Location = New System.Drawing.Point(168, 12)
        pnlHUMAM_SMS.Location = New System.Drawing.Point(168, 12)

        pnlTELAS_PESSOAS.Location = New System.Drawing.Point(168, 12)
        pnlRENOMEAR_CAMPOS.Location = New System.Drawing.Point(168, 12)

        pnlTECNIBRA.Location = New System.Drawing.Point(168, 12)
        pnlTRIX.Location = New System.Drawing.Point(168, 12)
        pnlVIRDI.Location = New System.Drawing.Point(168, 12)
        pnlVISUALIZADOR_ACESSOS.Location = New System.Drawing.Point(168, 12)
        pnlBIOMETRIA_GALNELIA.Location = New System.Drawing.Point(168, 12)
        pnlANVIZ.Location = New System.Drawing.Point(168, 12)
        pnlRECIBOS.Location = New System.Drawing.Point(168, 12)

        ' The form size is set after the panels are moved, so it overrides the designer size.
        Me.Size = New System.Drawing.Size(617, 500)

        CentralizaObjeto(pnlINCLUIR_CLASSIF, pnlTELAS_PESSOAS)
        CentralizaObjeto(pnlCONFIG_AVISOS_VENCIMENTO, Me)

        Dim objCon As New Galnelia.Comum.Consultas(DLLSessao)
        Dim objEquips As New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim TipoMaquina As Integer
        ' Only TIPO and VERSAO_EPRON are needed to work out which brand flags to set.
        Dim tabEquip As DataTable = objCon.RetornaTabela("SELECT TIPO, VERSAO_EPRON FROM EQUIPAMENTOS", 0, False)

        ' determina se existe pelo menos um equipamento Henry 7x8x
        ' e quais outras marcas de equipamento existem
        For contador As Integer = 0 To tabEquip.Rows.Count - 1
            ' CInt fails on a null TIPO, so every equipment row is expected to have a type.
            TipoMaquina = CInt(tabEquip.Rows(contador).Item(0))

            ' Type 17 alone marks Henry 7x8x, with no brand lookup. Continue For means each row
            ' sets at most one flag. The flags are only ever set to True here and are never reset.
            If TipoMaquina = 17 Then
                tem_henry7x8x = True
                Continue For
            End If

            ' A Henry row also counts as 7x8x when VERSAO_EPRON is 7. The DBNull check comes
            ' first, so CInt is never applied to a null version. Example: TIPO of brand Henry with
            ' VERSAO_EPRON 7 sets tem_henry7x8x, but the same type with a null version falls
            ' through to the other brand checks.
            If objEquips.RetornaMarca(TipoMaquina, False, False) = "Henry" AndAlso
               tabEquip.Rows(contador).Item("VERSAO_EPRON") IsNot DBNull.Value AndAlso
               CInt(tabEquip.Rows(contador).Item("VERSAO_EPRON")) = 7 Then

                tem_henry7x8x = True
                Continue For
            End If

            If objEquips.RetornaMarca(TipoMaquina, False, False) = "Tecnibra" Then
                tem_ihm = True
                Continue For
            End If

            If objEquips.RetornaMarca(TipoMaquina, False, False) = "Trix" Then
                tem_trix = True
                Continue For
            End If

            If objEquips.RetornaMarca(TipoMaquina, False, False) = "Proveu" Then
                tem_virdi = True
                Continue For
            End If

            If objEquips.RetornaMarca(TipoMaquina, False, False) = "Anviz" Then
                tem_anviz = True
                Continue For
            End If

        Next

        ' The equipment table is not needed after the scan.
        tabEquip.Dispose()

        ' The form controls are translated before the combos are filled.
        DLLSessao.TraduzTela(Me, Nothing, False, False)

        ' This must come after the scan because the option list reads the tem_* flags. It also
        ' comes before RecebeDados, so the lists are already bound when RecebeDados runs.
        EncheCombos()

        RecebeDados()

    End Sub

#End Region

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' If validation fails, nothing is sent and the form stays open.
        If Not ConsisteDados() Then Exit Sub
        EnviarDados()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

        ' The main form's VerificaOpcoes is called only on the Concluir path, after this form is
        ' closed, and not when the form is cancelled.
        My.Forms.frmPRINCIPAL.VerificaOpcoes()

    End Sub

End Class
