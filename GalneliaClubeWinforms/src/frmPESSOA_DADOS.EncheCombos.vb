' Fills the person-data form's combo boxes from database queries and from fixed translated word
' lists, keeping the text each box showed before. Load runs Ajusta_Tela and then Enche_combos, so
' the combos can be refilled without losing what is shown. Most bound boxes save their current
' text, rebind, then reselect by exact text, and put the text back if no row matches.
' Classification and company lists are narrowed by per-user restriction strings from Usuarios. The
' photo box also sizes the shared arrays arrFOTOS and mudouFoto the first time it is filled.
' Closing the form drops the photo image and forces a garbage collection.
Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    Private Sub Enche_combos()

        Dim xSQL, Item As String
        Dim Conn As New Galnelia.Comum.Consultas(DLLSessao)
        Dim dt As DataTable
        ' One builder serves both the classification and the company query, so it must be emptied
        ' between them.
        Dim vsString As New Text.StringBuilder
        Dim Usuarios As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim linha As DataRow
        Dim tabela As DataTable

        With Me.cboCLASSIF
            ' The text is saved first because replacing DataSource changes the selection and the
            ' displayed text.
            Item = .Text

            vsString.Append("SELECT ID, DESCRICAO FROM classificacoes")

            'Continua com a consulta anterior para classificações que o usuário possa acessar
            If xClassifID <> 0 Then
                ' A nonzero xClassifID pins the list to that single classification; zero leaves it
                ' open.
                vsString.Append(" where id = ")
                vsString.Append(xClassifID.ToString)
            End If

            ' The returned text is appended straight after "id in", so it must be a valid SQL
            ' list; an empty string means no restriction.
            xSQL = Usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
            If xSQL <> "" Then
                ' Joins with "and" when a where clause already exists. For example, xClassifID 5
                ' and restriction "(1,5)" give "SELECT ID, DESCRICAO FROM classificacoes where id
                ' = 5 and id in (1,5) ORDER BY DESCRICAO".
                If vsString.ToString().ToLower().Contains("where") = True Then
                    vsString.Append(" and id in ")
                Else
                    vsString.Append(" where id in ")
                End If
                vsString.Append(xSQL)
            End If

            vsString.Append(" ORDER BY DESCRICAO")

            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"

            .DataSource = Conn.RetornaTabela(vsString.ToString(), 0, False)

            ' FindStringExact returns -1 when nothing matches, which clears the selection, so the
            ' saved text is written back to keep it visible.
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboEMPRESA
            Item = .Text
            ' Empties the builder so the classification SQL does not leak into the company query.
            vsString.Remove(0, vsString.Length)
            vsString.Append("SELECT ID, NOME FROM empresas")
            xSQL = Usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
            If xSQL <> "" Then
                ' The company query has no other condition, so the restriction always opens the
                ' where clause.
                vsString.Append(" where id in ")
                vsString.Append(xSQL)
            End If
            vsString.Append(" ORDER BY NOME")

            .DataSource = Conn.RetornaTabela(vsString.ToString(), 0, False)
            .DisplayMember = "NOME"
            .ValueMember = "ID"

            ' An empty saved text means the box had nothing yet, so the choice goes to
            ' Procura_Item_Combo with "1"; otherwise the previous text is reselected.
            If Item.Length = 0 Then
                Procura_Item_Combo(Me.cboEMPRESA, "1")
            Else
                .SelectedIndex = Me.cboEMPRESA.FindStringExact(Item)
                If .SelectedIndex = -1 Then .Text = Item
            End If

        End With

        'Preenche o combo de estados da Pessoa...
        With Me.cboESTADO

            Item = .Text
            ' The items are cleared and added again on every call, so repeated fills never
            ' duplicate the four states. An unmatched saved text is not restored here.
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Ativo", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Bloqueado", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Livre", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Desligado", False, False))
            .EndUpdate()
            .SelectedIndex = .FindStringExact(Item)

        End With

        With Me.cboESTADO_CIVIL

            Item = .Text

            .DataSource = Conn.RetornaTabela("SELECT ID, DESCRICAO FROM ESTADO_CIVIL ORDER BY DESCRICAO", 0, False)
            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboHORARIO

            Item = .Text

            ' Ids 1 and 2 are left out of the query because two synthetic rows with those ids are
            ' inserted at the top. If the table holds ids 3 and 4, the list becomes 1, 2, then 3
            ' and 4 in name order.
            dt = Conn.RetornaTabela("SELECT ID, nome FROM horarios where id > 2 ORDER BY nome", 0, False)

            linha = dt.NewRow()
            linha("id") = 1
            linha("nome") = "<" & DLLSessao.TraduzPalavra("Por", False, False) & " " & DLLSessao.TraduzPalavra("Nível de Acesso", False, False) & ">"

            ' InsertAt puts the rows at the given positions, so these entries stay above the rows
            ' sorted by the database.
            dt.Rows.InsertAt(linha, 0)

            linha = dt.NewRow()
            linha("id") = 2
            linha("nome") = "<" & DLLSessao.TraduzPalavra("Somente horários configurados em Turmas", False, False) & ">"

            dt.Rows.InsertAt(linha, 1)

            .DataSource = dt
            .DisplayMember = "NOME"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboNIVEL

            Item = .Text

            ' Level id 1 is left out of this list and of the extra-level list below.
            .DataSource = Conn.RetornaTabela("SELECT ID, descricao FROM niveis where id <> 1 ORDER BY descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboADD_OUTRO_NIVEL

            Item = .Text

            .DataSource = Conn.RetornaTabela("select id, descricao from niveis where id <> 1 order by descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboFOTOS

            Item = .Text
            tabela = New DataTable
            tabela = Conn.RetornaTabela("SELECT ID, DESCRICAO, TIPO_CAPTURA, CAMERA_id FROM FOTOS_CADASTRO ORDER BY ordem", 0, False)
            ' Only the first photo type's description is translated. The check skips an empty
            ' table.
            If tabela.Rows.Count > 0 Then
                tabela.Rows(0).Item("descricao") = _
                    DLLSessao.TraduzPalavra(tabela.Rows(0).Item("descricao").ToString, False, False)
            End If

            ' The box is bound to a copy of the table, and the local reference is then released.
            .DataSource = tabela.Copy
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            tabela = Nothing

            ' The arrays are sized only when they are Nothing, one slot per photo type, so later
            ' refills keep their contents. With no photo types, ReDim to -1 gives an empty array.
            If arrFOTOS Is Nothing Then
                ReDim arrFOTOS(Me.cboFOTOS.Items.Count - 1)
            End If
            If mudouFoto Is Nothing Then
                ReDim mudouFoto(Me.cboFOTOS.Items.Count - 1)
            End If

            .SelectedIndex = .FindStringExact(Item)
            ' Unlike the other boxes, an unmatched text falls back to the first photo type, as
            ' long as one exists.
            If .SelectedIndex = -1 AndAlso .Items.Count > 0 Then .SelectedIndex = 0

        End With

        With Me.cboSEXO

            Item = .Text

            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Masculino", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Feminino", False, False))
            ' The selection is set while updating is still suspended; the saved text is not
            ' restored when nothing matches.
            .SelectedIndex = .FindStringExact(Item)
            .EndUpdate()

        End With

        With Me.cboFILTRO1

            ' Each filter box is filled only when its label has text when this runs; otherwise its
            ' contents are left as they were.
            If Me.lblFILTRO1.Text <> "" Then

                Item = .Text

                .DataSource = Conn.RetornaTabela("select id, descricao from filtro1 order by descricao", 0, False)
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(Item)
                If .SelectedIndex = -1 Then .Text = Item

            End If

        End With

        With Me.cboFILTRO2

            If Me.lblFILTRO2.Text <> "" Then

                Item = .Text

                .DataSource = Conn.RetornaTabela("select id, descricao from filtro2 order by descricao", 0, False)
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(Item)
                If .SelectedIndex = -1 Then .Text = Item

            End If

        End With

        With Me.cboFILTRO3

            If Me.lblFILTRO3.Text <> "" Then

                Item = .Text

                .DataSource = Conn.RetornaTabela("select id, descricao from filtro3 order by descricao", 0, False)
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(Item)
                If .SelectedIndex = -1 Then .Text = Item

            End If

        End With

        With Me.cboFILTRO4

            If Me.lblFILTRO4.Text <> "" Then

                Item = .Text

                .DataSource = Conn.RetornaTabela("select id, descricao from filtro4 order by descricao", 0, False)
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(Item)
                If .SelectedIndex = -1 Then .Text = Item

            End If

        End With

        With Me.cboFILTRO5

            If Me.lblFILTRO5.Text <> "" Then

                Item = .Text

                .DataSource = Conn.RetornaTabela("select id, descricao from filtro5 order by descricao", 0, False)
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(Item)
                If .SelectedIndex = -1 Then .Text = Item

            End If

        End With

        With Me.cboTURMA

            Item = .Text

            ' DisplayMember and ValueMember are set before DataSource here, as in the
            ' classification box.
            .DisplayMember = "nome"
            .ValueMember = "id"
            .DataSource = Conn.RetornaTabela("select id, nome from turmas order by nome", 0, False)
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboPROC_LIBERADO

            Item = .Text

            .DataSource = Conn.RetornaTabela("select id, descricao from processos order by descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboPROC_NEGADO

            Item = .Text

            .DataSource = Conn.RetornaTabela("select id, descricao from processos order by descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboCONTA_BOLETO

            Item = .Text

            .DataSource = Conn.RetornaTabela("select id, descricao from contas_correntes order by descricao", 0, False)
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        With Me.cboBANCO

            Item = .Text

            dt = Conn.RetornaTabela("select id, descricao from bancos order by descricao", 0, False)

            .DataSource = dt
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(Item)
            If .SelectedIndex = -1 Then .Text = Item

        End With

        ' The processes link is shown only when the process list has items; it is never hidden
        ' here.
        If Me.cboPROC_LIBERADO.Items.Count <> 0 Then Me.lnkPROCESSOS.Visible = True

    End Sub

    Private Sub frmPESSOAS_DADOS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Dropping the image reference lets the following collection reclaim the photo's memory.
        imgFOTO.Image = Nothing
        GC.Collect()
    End Sub

    Private Sub frmPESSOA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Ajusta_Tela runs first, so any label texts it sets are already in place when
        ' Enche_combos decides which filter boxes to fill.
        Ajusta_Tela()
        Enche_combos()
    End Sub
End Class
