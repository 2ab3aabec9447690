' Loads a custom report definition by id, lists its SQL parameters in a grid for the user to fill
' in, checks each value against its declared type, then binds the values as command parameters and
' shows a Stimulsoft report over the query result. The code expects InformarDados to run before
' the form loads, because the Load handler fills the translated type column from rows that
' InformarDados has already bound. _dadosRelatorio is the shared state. Localizar fills it, the
' grid setup reads its parameters, and emission uses its SQL command and report file. Validation
' and emission both walk the grid rows and read each row's type from the hidden Tipo column.
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports Stimulsoft.Report

Public Class frmREL_PERSONALIZADOS_IMPRIMIR

    ''' <summary>
    ''' Keeps screen translation to a single run even if InformarDados is called more than once on
    ''' the same instance.
    ''' </summary>
    Dim _telaEstaTraduzida As Boolean
    Dim _consultas As New Consultas(DLLSessao)
    Dim _relatorios As New RelatoriosPersonalizados(DLLSessao)
    ''' <summary>
    ''' DadosSql is created up front so Localizar can fill the command and parameter list in place.
    ''' </summary>
    Dim _dadosRelatorio As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(DLLSessao)}

    Public Sub InformarDados(id As Integer)
        If Not _telaEstaTraduzida Then
            DLLSessao.TraduzTela(Me)
            _telaEstaTraduzida = True
        End If

        _relatorios.Localizar(id, _dadosRelatorio)

        If _dadosRelatorio.DadosSql.Parametros.Count > 0 Then
            ' Binding the parameter list creates the Nome and Tipo columns; Tipo stays hidden but
            ' is read back per row later, while TipoTraduzido and Valor are unbound columns added
            ' for display and user input.
            dgvFILTROS.DataSource = _dadosRelatorio.DadosSql.Parametros
            dgvFILTROS.Columns("Nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
            dgvFILTROS.Columns("Nome").ReadOnly = True
            dgvFILTROS.Columns("Nome").Width = 150

            dgvFILTROS.Columns("Tipo").Visible = False

            Dim pColumnTipoTraduzido As New DataGridViewTextBoxColumn
            pColumnTipoTraduzido.HeaderText = DLLSessao.TraduzPalavra("Tipo")
            pColumnTipoTraduzido.Name = "TipoTraduzido"
            pColumnTipoTraduzido.ReadOnly = True
            pColumnTipoTraduzido.Width = 100
            dgvFILTROS.Columns.Add(pColumnTipoTraduzido)

            Dim pColumn As New DataGridViewTextBoxColumn
            pColumn.MaxInputLength = 100
            pColumn.HeaderText = DLLSessao.TraduzPalavra("Valor")
            pColumn.Name = "Valor"
            pColumn.Width = 150
            dgvFILTROS.Columns.Add(pColumn)
        Else
            ' With no parameters the empty-state panel covers the filter area; validation and
            ' emission then loop over zero rows, so OK runs the query with no parameters.
            CentralizaObjeto(pnlVAZIO, pnlFILTROS)
            pnlVAZIO.BringToFront()
            pnlVAZIO.Visible = True
            lblFILTROS.Visible = False
            dgvFILTROS.Visible = False
        End If

        Me.Text = DLLSessao.TraduzPalavra("Relatório") & " - " & _dadosRelatorio.Nome
        lblNOME_RELATORIO.Text = _dadosRelatorio.Nome
    End Sub

    Private Sub frmREL_PERSONALIZADOS_IMPRIMIR_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        If Not Me.ConsistirDados Then Exit Sub
        Me.EmitirRelatorio()
    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub AjustarTela()
        'Top
        Me.Location = New Point(10, 10)
        ' Places the report name 6 pixels to the right of the title label.
        lblNOME_RELATORIO.Left = lblTITULO.Right + 6

        ' Runs at Load, once the bound rows exist, because unbound cells can only be filled per
        ' existing row.
        Me.PreencherColunaTipoTraduzido()
    End Sub

    Private Sub PreencherColunaTipoTraduzido()
        For Each row As DataGridViewRow In dgvFILTROS.Rows
            ' A type outside the five cases below leaves the TipoTraduzido cell blank.
            Dim pTipo As TiposCampos = row.Cells("Tipo").Value

            Select Case pTipo
                Case TiposCampos.Texto : row.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Texto")
                Case TiposCampos.Data : row.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Data")
                Case TiposCampos.Inteiro : row.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Inteiro")
                Case TiposCampos.Decimal : row.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Decimal")
                Case TiposCampos.Lógico : row.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Sim") & "/" & DLLSessao.TraduzPalavra("Não")
            End Select
        Next
    End Sub

#Region "Relatório"
    ''' <summary>
    ''' Checks rows in grid order and stops at the first bad one, showing the message and selecting
    ''' that row; returns True only when every row passes, which includes an empty grid.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        Dim pMsgErro As String = String.Empty

        For Each row As DataGridViewRow In dgvFILTROS.Rows
            Dim pNome As String = row.Cells("Nome").Value.ToString()

            Dim pValor = row.Cells("Valor").Value
            Dim pTipo As TiposCampos = row.Cells("Tipo").Value

            ' A Valor cell the user never edited holds Nothing, so every type is rejected here
            ' before parsing.
            If pValor Is Nothing Then
                pMsgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {pNome} {DLLSessao.TraduzPalavra("corretamente")}"
            Else
                Select Case pTipo
                    Case TiposCampos.Texto
                        If String.IsNullOrWhiteSpace(pValor.ToString()) Then
                            pMsgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {pNome} {DLLSessao.TraduzPalavra("corretamente")}"
                            Exit Select
                        End If

                        ' Texto values are also screened by TestaAntiSQLInjection, and a True
                        ' result rejects the value.
                        If _consultas.TestaAntiSQLInjection(pValor.ToString()) Then
                            pMsgErro = $"{DLLSessao.TraduzPalavra("O campo")} {pNome} {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{MsgCaracteresInvalidos()}"
                        End If

                    Case TiposCampos.Lógico
                        Dim pValue As Boolean
                        ' Boolean.TryParse accepts only the words True or False, in any case, so
                        ' input such as 1 fails.
                        If Not Boolean.TryParse(pValor.ToString(), pValue) Then
                            pMsgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {pNome} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                    Case TiposCampos.Data
                        ' AndAlso skips the period check when the value is not a date, so both
                        ' tests must pass.
                        If Not (IsDate(pValor) AndAlso TestaPeriodoSmallDate(pValor)) Then
                            pMsgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {pNome} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                    Case TiposCampos.Inteiro
                        Dim pValue As Integer
                        ' Text such as 12.5, or a value outside the Int32 range, fails here.
                        If Not Integer.TryParse(pValor.ToString(), pValue) Then
                            pMsgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {pNome} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                    Case TiposCampos.Decimal
                        Dim pValue As Decimal
                        If Not Decimal.TryParse(pValor.ToString(), pValue) Then
                            pMsgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {pNome} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If
                End Select
            End If

            ' Any message causes an immediate return, so a message never carries over to a later
            ' row.
            If Not String.IsNullOrEmpty(pMsgErro) Then
                MsgBox(pMsgErro, MsgBoxStyle.Exclamation)
                dgvFILTROS.ClearSelection()
                row.Selected = True
                Return False
            End If
        Next

        Return True
    End Function

    Private Sub EmitirRelatorio()
        ' The command is prepared from the report's SQL before parameters are added, so this call
        ' must stay first.
        _consultas.PreparaSelectComando(_dadosRelatorio.DadosSql.ComandoSql, 0)

        For Each row As DataGridViewRow In dgvFILTROS.Rows
            Dim pNome As String = row.Cells("Nome").Value.ToString()

            Dim pValor = row.Cells("Valor").Value
            Dim pTipo As TiposCampos = row.Cells("Tipo").Value

            ' Turns the validated text into its typed value, for example "12" becomes 12 for
            ' Inteiro; Texto keeps the string, and the conversions rely on ConsistirDados having
            ' passed.
            Select Case pTipo
                Case TiposCampos.Data : pValor = CDate(pValor)
                Case TiposCampos.Inteiro : pValor = CInt(pValor)
                Case TiposCampos.Lógico : pValor = CBool(pValor)
                Case TiposCampos.Decimal : pValor = CDec(pValor)
            End Select

            ' Each parameter is named "@" plus the grid name, so the SQL placeholders must use
            ' those same names.
            _consultas.Insere_Parametro("@" & pNome, pValor, pTipo)
        Next


        Try
            Using pRelatorio As New StiReport
                pRelatorio.Load(_dadosRelatorio.ArquivoMrt)
                pRelatorio.ReportName = _dadosRelatorio.Nome
                ' The query result is registered under FonteDeDados, the data source name the
                ' report file has to use.
                pRelatorio.RegData("FonteDeDados", _consultas.RetornaSelectComando())
                ' Shown as a dialog, so Using disposes the report only after the viewer closes.
                pRelatorio.Show(True)
            End Using

        Catch ex As Data.SqlClient.SqlException
            ' SQL errors get a hint about parameter types and are not logged; only other
            ' exceptions go to GravaErro.
            MsgBox($"{DLLSessao.TraduzPalavra("Ocorreu um erro ao gerar o relatório personalizado")}. {DLLSessao.TraduzPalavra("Verifique se o tipo dos parâmetros informados corresponde com o tipo das colunas do banco de dados")}.", MsgBoxStyle.Critical)

        Catch ex As Exception
            MsgBox($"{DLLSessao.TraduzPalavra("Ocorreu um erro ao gerar o relatório personalizado")}. {DLLSessao.TraduzPalavra("Para maiores informações verifique o")} log-erros.", MsgBoxStyle.Critical)
            GravaErro(ex)
        End Try
    End Sub

#End Region

End Class
