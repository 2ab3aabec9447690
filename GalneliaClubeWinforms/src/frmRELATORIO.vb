''' <summary>
''' What the report screens share: a white panel of lines over OK and Fechar. Each screen lays its
''' lines out in its constructor (Linha: the label at the left, the fields side by side from column
''' 150, 27 points apart) and ends with Monta, which sizes the panel and the window to them. The lines
''' most screens have are here (period, hours, person, company, classification, class, devices, the
''' five person filters) with the period's checks; at Load the texts are translated, then the combos
''' are filled and the fixed choices set on the first (AoCarregar).
''' </summary>
Public Class frmRELATORIO

    Friend mskDATA_INI, mskDATA_FIM, mskHORA_INI, mskHORA_FIM As secMASKED
    Friend cboPESSOA, cboEMPRESA, cboCLASSIFICACAO, cboTURMA, cboEQUIPAMENTO As secCOMBOBOX
    Friend clbEQUIPAMENTOS As CheckedListBox
    Friend cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5 As secCOMBOBOX

    Private ReadOnly mAoCarregar As New List(Of Action)
    Private ReadOnly mRotulosFiltros As New List(Of Label)
    ''' <summary>The top of the next line; the right edge of the widest.</summary>
    Private mTopo As Integer = 12, mDireita As Integer

    Public Sub New()
        InitializeComponent()
        Me.Name = Me.GetType.Name
    End Sub

    Private Sub frmRELATORIO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        mAoCarregar.ForEach(Sub(acao) acao())
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

#Region "Linhas"

    ''' <summary>
    ''' A line: the label (none for ""), the fields from column 150 with 6 points between them (a
    ''' label among them, as "até", takes 32); the next line 27 points below, or 6 below a list.
    ''' </summary>
    Protected Sub Linha(ByVal Rotulo As String, ByVal ParamArray Campos() As Control)
        Linha(If(Rotulo = "", Nothing, NovoRotulo(Rotulo)), Campos)
    End Sub

    Private Sub Linha(ByVal Rotulo As Label, ByVal Campos() As Control)
        If Rotulo IsNot Nothing Then Poe(Rotulo, 12)
        Dim x As Integer = 150, altura As Integer = 21
        For Each campo In Campos
            If TypeOf campo Is CheckedListBox Then altura = campo.Height
            x = Poe(campo, x)
        Next
        mTopo += altura + 6
    End Sub

    ''' <summary>Puts the field at X on this line (a label 4 points lower); returns where the next goes.</summary>
    Private Function Poe(ByVal Campo As Control, ByVal X As Integer) As Integer
        Dim rotulo As Boolean = TypeOf Campo Is Label
        Dim direita As Integer = X + If(rotulo, 26, Campo.Width)
        Campo.Location = New Point(X, mTopo + If(rotulo, 4, 0))
        If Not rotulo Then mDireita = Math.Max(mDireita, direita)
        SecPANEL1.Controls.Add(Campo)
        Return direita + 6
    End Function

    ''' <summary>A range: the start, "até", the end.</summary>
    Protected Sub Faixa(ByVal Rotulo As String, ByVal Inicio As Control, ByVal Fim As Control)
        Linha(Rotulo, Inicio, NovoRotulo("até"), Fim)
    End Sub

    ''' <summary>The title; the panel, the buttons and the window sized to the lines and scaled to the font.</summary>
    Protected Sub Monta(ByVal Titulo As String)
        Me.Text = Titulo
        Me.ClientSize = New Size(mDireita + 36, mTopo + 61)
        SecPANEL1.Size = New Size(mDireita + 12, mTopo + 6)
        btnOK.Top = mTopo + 26
        btnCANCELAR.Top = mTopo + 26
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    End Sub

    Protected Sub Periodo()
        mskDATA_INI = Mascara()
        mskDATA_FIM = Mascara()
        Faixa("Período", mskDATA_INI, mskDATA_FIM)
    End Sub

    Protected Sub Horario()
        mskHORA_INI = Mascara("##:##", 45)
        mskHORA_FIM = Mascara("##:##", 45)
        Faixa("Horário", mskHORA_INI, mskHORA_FIM)
    End Sub

    Protected Sub Pessoa()
        cboPESSOA = Tabela("pessoas", "nome")
        Linha("Pessoa", cboPESSOA)
    End Sub

    Protected Sub Empresa()
        cboEMPRESA = AoCarregar(Combo(), AddressOf EncheEmpresas)
        Linha("Empresa", cboEMPRESA)
    End Sub

    Protected Sub Classificacao()
        cboCLASSIFICACAO = AoCarregar(Combo(), AddressOf EncheClassificacoes)
        Linha("Classificação", cboCLASSIFICACAO)
    End Sub

    Protected Sub Turma()
        cboTURMA = Tabela("turmas", "nome")
        Linha("Turma", cboTURMA)
    End Sub

    Protected Sub Equipamento()
        cboEQUIPAMENTO = AoCarregar(Combo(), Sub(c) EncheEquipamentos(c))
        Linha("Equipamento", cboEQUIPAMENTO)
    End Sub

    ''' <summary>The devices to check, in a list this high.</summary>
    Protected Sub Equipamentos(ByVal Altura As Integer)
        clbEQUIPAMENTOS = AoCarregar(New CheckedListBox With {.CheckOnClick = True, .FormattingEnabled = True, .Size = New Size(250, Altura)}, Sub(l) EncheEquipamentos(l))
        Linha("Equipamentos", clbEQUIPAMENTOS)
    End Sub

    ''' <summary>The five person filters, the last lines: EncheFiltros names, fills or hides them at Load.</summary>
    Protected Sub Filtros()
        cboFILTRO1 = Combo() : cboFILTRO2 = Combo() : cboFILTRO3 = Combo() : cboFILTRO4 = Combo() : cboFILTRO5 = Combo()
        For Each filtro In {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}
            mRotulosFiltros.Add(NovoRotulo("Filtro " & mRotulosFiltros.Count + 1))
            Linha(mRotulosFiltros.Last, {filtro})
        Next
        mAoCarregar.Add(AddressOf EncheFiltros)
    End Sub

#End Region

#Region "Campos"

    ''' <summary>What the field does when the screen loads, after the texts are translated.</summary>
    Protected Function AoCarregar(Of T)(ByVal Campo As T, ByVal Acao As Action(Of T)) As T
        mAoCarregar.Add(Sub() Acao(Campo))
        Return Campo
    End Function

    Protected Shared Function Combo(Optional ByVal Largura As Integer = 250) As secCOMBOBOX
        Return New secCOMBOBOX With {.DropDownStyle = ComboBoxStyle.DropDownList, .FormattingEnabled = True, .Size = New Size(Largura, 21)}
    End Function

    ''' <summary>A combo of fixed choices, on the first once loaded.</summary>
    Protected Function Escolha(ByVal Largura As Integer, ByVal ParamArray Itens() As Object) As secCOMBOBOX
        Dim c As secCOMBOBOX = Combo(Largura)
        c.Items.AddRange(Itens)
        Return AoCarregar(c, Sub(x) x.SelectedIndex = 0)
    End Function

    ''' <summary>A combo of the rows of a table, filled at Load (EncheCombo).</summary>
    Protected Function Tabela(ByVal Nome As String, ByVal Campo As String, Optional ByVal Todos As String = "Todas") As secCOMBOBOX
        Return AoCarregar(Combo(), Sub(c) EncheCombo(c, Nome, Campo, , Todos))
    End Function

    Protected Shared Function Texto(ByVal Largura As Integer) As secTEXT
        Return New secTEXT With {.Size = New Size(Largura, 20)}
    End Function

    Protected Shared Function Mascara(Optional ByVal Formato As String = "##/##/####", Optional ByVal Largura As Integer = 75) As secMASKED
        Return New secMASKED With {.Mask = Formato, .TextMaskFormat = MaskFormat.IncludePromptAndLiterals, .Size = New Size(Largura, 20)}
    End Function

    Protected Shared Function Marca(ByVal Rotulo As String, ByVal Largura As Integer) As CheckBox
        Return New CheckBox With {.AutoSize = True, .Text = Rotulo, .UseVisualStyleBackColor = True, .Size = New Size(Largura, 17)}
    End Function

    Private Shared Function NovoRotulo(ByVal Rotulo As String) As Label
        Return New Label With {.AutoSize = True, .Text = Rotulo}
    End Function

#End Region

#Region "Período e filtros"

    ''' <summary>
    ''' Both dates of the period (or of the range given) must parse and the start must not be after
    ''' the end. Focus goes to the field in error.
    ''' </summary>
    Protected Function ConsistePeriodo(Optional ByVal Inicio As secMASKED = Nothing, Optional ByVal Fim As secMASKED = Nothing) As Boolean
        Inicio = If(Inicio, mskDATA_INI)
        Fim = If(Fim, mskDATA_FIM)
        If Not IsDate(Inicio.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data inicial corretamente", False, False), MsgBoxStyle.Exclamation)
            Inicio.Focus()
            Return False
        End If

        If Not IsDate(Fim.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data final corretamente", False, False), MsgBoxStyle.Exclamation)
            Fim.Focus()
            Return False
        End If

        If Date.Parse(Inicio.Text) > Date.Parse(Fim.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final", False, False), MsgBoxStyle.Exclamation)
            Inicio.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A period (or the range given) the report may go without: both fields blank leave the dates
    ''' at Nothing (no filter); anything typed is checked as ConsistePeriodo does.
    ''' </summary>
    Protected Function LePeriodoOpcional(ByRef DataIni As Date, ByRef DataFim As Date, Optional ByVal Inicio As secMASKED = Nothing, Optional ByVal Fim As secMASKED = Nothing) As Boolean
        Inicio = If(Inicio, mskDATA_INI)
        Fim = If(Fim, mskDATA_FIM)
        DataIni = Nothing
        DataFim = Nothing
        If Inicio.Text.Trim("_"c, "/"c, " "c) = "" AndAlso Fim.Text.Trim("_"c, "/"c, " "c) = "" Then Return True
        If Not ConsistePeriodo(Inicio, Fim) Then Return False

        DataIni = CDate(Inicio.Text)
        DataFim = CDate(Fim.Text)
        Return True
    End Function

    ''' <summary>"Período: De (início) até (fim)", the subtitle frmREL_LISTA_CHAMADA gives its period.</summary>
    Protected Function TextoPeriodo() As String
        Return DLLSessao.TraduzPalavra("Período", False, False) & ": " & DLLSessao.TraduzPalavra("De", False, False) & " " &
               mskDATA_INI.Text & " " & DLLSessao.TraduzPalavra("até", False, False) & " " & mskDATA_FIM.Text
    End Function

    ''' <summary>
    ''' The five person filters named in the settings (Nome_Filtro1..5): an unnamed one is hidden
    ''' and stays at "Todas", as in frmACESSOPESSOAL. They are the last lines of the screen, which
    ''' loses the lines after the last one named.
    ''' </summary>
    Private Sub EncheFiltros()
        Dim combos() As secCOMBOBOX = {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}
        Dim ultimo As Integer = -1
        For i = 0 To 4
            mRotulosFiltros(i).Text = DLLSessao.LerConfig("Nome_Filtro" & (i + 1))
            mRotulosFiltros(i).Visible = mRotulosFiltros(i).Text <> ""
            combos(i).Visible = mRotulosFiltros(i).Visible
            If mRotulosFiltros(i).Visible Then ultimo = i
            EncheCombo(combos(i), "filtro" & (i + 1), "descricao")
        Next

        Me.Height -= (4 - ultimo) * (combos(1).Top - combos(0).Top)
    End Sub

#End Region

End Class
