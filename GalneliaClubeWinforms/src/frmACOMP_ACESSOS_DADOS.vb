' Shows the details of one access, or of one event record, together with the person's name,
' company, classification and first registered photo, and lets an administrator release that
' person. Carrega_Dados reads an access and Carrega_Dados_EventosRegistros reads an event record.
' Both fill the same text boxes and store the person id in idPESSOA. btnOK reads idPESSOA to save
' the release, so one of the load methods must run first, or the id stays at its default of 0.
' Releasing is done through pnlLIBERAR, which is opened by btnLIBERAR and closed by btnCANCELAR or
' by an immediate release.
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.Usuarios
Imports System.Text
Imports Galnelia.Comum

Public Class frmACOMP_ACESSOS_DADOS

    'COMPANHAMENTO DE ACESSOS

    Dim idPESSOA As Integer

    Private Sub btnLIBERAR_Click(sender As Object, e As EventArgs) Handles btnLIBERAR.Click
        ' Positions the release panel against Panel1 before showing it.
        CentralizaObjeto(pnlLIBERAR, Panel1)
        pnlLIBERAR.Visible = True
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Sub Carrega_Dados(ByVal ID As Integer)

        Dim clsACESSO As New Clube.Acessos(DLLSessao, False)
        Dim objEQUIPAMENTOS As New Comum.Equipamentos(DLLSessao)
        Dim objPessoas As New Clube.Pessoas(DLLSessao)
        Dim clsCONSULTAS As New Consultas(DLLSessao)

        Dim stuACESSO As New Clube.Acessos.stuACESSO
        Dim tbDADOS As New DataTable
        Dim strSQL As New StringBuilder

        'carrega os dados lançados no sistema
        clsACESSO.LocalizarAcessos(ID, stuACESSO)
        ' Kept so the photo lookup and a later release refer to this person.
        idPESSOA = stuACESSO.PessoaID

        txtDATA_HORA.Text = stuACESSO.Data & " - " & HoraSegundos(stuACESSO.Hora)
        txtCOLETOR.Text = stuACESSO.EquipamentoID & " - " & objEQUIPAMENTOS.RetornaDescricao(stuACESSO.EquipamentoID)
        txtN_IDENTIFICADOR.Text = stuACESSO.NumeroUtilizado

        ' Plain comma joins behave as inner joins, so a person without a matching company or
        ' classification returns no row and the name fields keep their previous text.
        strSQL.Append("SELECT pessoas.id, pessoas.nome, pessoas.n_identificador, empresas.nome AS empresa, classificacoes.descricao AS classificacao")
        strSQL.Append(" FROM pessoas, empresas, classificacoes")
        strSQL.Append(" WHERE pessoas.classificacao_id = classificacoes.id AND pessoas.empresa_id = empresas.id")
        strSQL.Append(" AND pessoas.id = ")
        strSQL.Append(stuACESSO.PessoaID)

        tbDADOS = clsCONSULTAS.RetornaTabela(strSQL.ToString, 0, False)

        'carrega os dados da pessoa
        If tbDADOS.Rows.Count > 0 Then
            'Coloca o novo N. Identificador caso o usado no registro tenha sido apagado
            If txtN_IDENTIFICADOR.Text.Trim.Length = 0 Then
                txtN_IDENTIFICADOR.Text = tbDADOS.Rows(0).Item("n_identificador").ToString
            End If
            txtNOME.Text = tbDADOS.Rows(0).Item("nome").ToString
            txtCLASSIFICACAO.Text = tbDADOS.Rows(0).Item("classificacao").ToString
            txtEMPRESA.Text = tbDADOS.Rows(0).Item("empresa").ToString
        End If

        tbDADOS.Dispose()
        ' Only the first photo slot by ordem is used; for example, slots with ids 3 and 7 at ordem
        ' 1 and 2 show photo 3.
        tbDADOS = clsCONSULTAS.RetornaTabela("SELECT id FROM fotos_cadastro ORDER BY ordem", 1, False)

        If tbDADOS.Rows.Count > 0 Then
            imgFOTO.Image = objPessoas.AbreFoto(idPESSOA, Integer.Parse(tbDADOS.Rows(0).Item("id").ToString))
        Else
            imgFOTO.Image = Nothing
        End If

        ' Release is offered only for a denied access, and the next line shows the button only to
        ' administrators.
        If Not stuACESSO.Negado Then
            btnLIBERAR.Enabled = False
        Else
            btnLIBERAR.Enabled = True
        End If

        btnLIBERAR.Visible = DLLSessao.DadosUsuario.Administrador
    End Sub

    Sub Carrega_Dados_EventosRegistros(ByVal ID As Integer)
        Dim objRT As New Comum.EventosRegistros(DLLSessao, False)
        Dim objEQUIPAMENTOS As New Comum.Equipamentos(DLLSessao)
        Dim objPessoas As New Clube.Pessoas(DLLSessao)
        Dim clsCONSULTAS As New Consultas(DLLSessao)

        Dim stuREGISTRO As New Comum.EventosRegistros.stuREGISTRO
        Dim tbDADOS As New DataTable
        Dim strSQL As New StringBuilder

        'carrega os dados lançados no sistema
        objRT.LocalizarRegistro(ID, stuREGISTRO)

        txtDATA_HORA.Text = stuREGISTRO.Data & " - " & HoraSegundos(stuREGISTRO.Hora)

        ' An equipment id of 0 means the record has no collector, so the collector box is left as
        ' it was.
        If stuREGISTRO.EquipamentoID <> 0 Then
            txtCOLETOR.Text = stuREGISTRO.EquipamentoID & " - " & objEQUIPAMENTOS.RetornaDescricao(stuREGISTRO.EquipamentoID)
        End If
        txtN_IDENTIFICADOR.Text = stuREGISTRO.NIdentificador

        idPESSOA = stuREGISTRO.PessoaID
        ' Inner joins mean no row comes back when the company or classification is missing,
        ' leaving the name fields unchanged.
        strSQL.Append("SELECT pessoas.nome, empresas.nome AS empresa, classificacoes.descricao AS classificacao ")
        strSQL.Append("FROM pessoas ")
        strSQL.Append("INNER JOIN empresas ON empresas.id = pessoas.empresa_id ")
        strSQL.Append("INNER JOIN classificacoes ON classificacoes.id = pessoas.classificacao_id ")
        strSQL.Append("WHERE pessoas.id = ")
        strSQL.Append(idPESSOA)

        tbDADOS = clsCONSULTAS.RetornaTabela(strSQL.ToString, 0, False)

        ' carrega os dados da pessoa
        If tbDADOS.Rows.Count > 0 Then
            txtNOME.Text = tbDADOS.Rows(0).Item("nome").ToString
            txtCLASSIFICACAO.Text = tbDADOS.Rows(0).Item("classificacao").ToString
            txtEMPRESA.Text = tbDADOS.Rows(0).Item("empresa").ToString
        End If

        tbDADOS.Dispose()
        tbDADOS = clsCONSULTAS.RetornaTabela("SELECT id FROM fotos_cadastro ORDER BY ordem", 1, False)

        If tbDADOS.Rows.Count > 0 Then
            imgFOTO.Image = objPessoas.AbreFoto(idPESSOA, Integer.Parse(tbDADOS.Rows(0).Item("id").ToString))
        Else
            imgFOTO.Image = Nothing
        End If

        ' For administrators Visible is not changed here, so the button keeps its current
        ' visibility and is enabled only when the record has a collector.
        If Not DLLSessao.DadosUsuario.Administrador Then
            btnLIBERAR.Visible = False
        Else
            btnLIBERAR.Enabled = (stuREGISTRO.EquipamentoID <> 0)
        End If
    End Sub


    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        pnlLIBERAR.Visible = False
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim clsPESSOAS As New Galnelia.Clube.Pessoas(DLLSessao)

        ' An immediate release is saved for idPESSOA and the panel closes. Otherwise the
        ' specific-release form is opened for the same person and this panel stays open.
        If optIMEDIATAMENTE.Checked Then
            clsPESSOAS.SalvaLiberacaoImediata(idPESSOA, True, False)

            pnlLIBERAR.Visible = False
        Else
            Abre_Form(frmLIBERACAOEXTRA_ESPECIFICA)
            frmLIBERACAOEXTRA_ESPECIFICA.InformaPessoa(idPESSOA)
        End If
    End Sub

    Private Sub frmACOMP_ACESSOS_DADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me, Nothing, False, False)

        ' The comparison is exact and case-sensitive, so only the text "True" masks the
        ' identifier.
        If DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            txtN_IDENTIFICADOR.UseSystemPasswordChar = True
        End If

        ' The label caption comes from the configured field name, with "Nº Provisório" as the
        ' default.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
    End Sub
End Class
