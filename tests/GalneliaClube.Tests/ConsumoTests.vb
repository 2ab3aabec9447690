Imports System.Windows.Forms
Imports Galnelia.ClubeWinforms

''' <summary>
''' The point of sale (frmCONSUMO_PRINCIPAL) through its own handlers, as its keys and
''' buttons run them, on a screen under Xvfb: the member found by number, the products typed by
''' code, the sale closed.
''' </summary>
Public Class ConsumoTests

    ''' <summary>A member (a classification of its own, not the visitors') with a number; Extras: column, value pairs.</summary>
    Private Shared Function Socio(ByVal d As Cenario, ByVal ParamArray Extras() As Object) As Integer
        ' Each call makes a classification of its own, so the member is never in classification 1,
        ' which is the "Visitante" one read back in DadosTests.
        Dim classif As Integer = d.Classificacao()
        ' The extra column/value pairs go after the classification and the number in the array
        ' handed to d.Pessoa, so a caller can add columns such as senha_consumo or name
        ' classificacao_id again.
        Dim p As Integer = d.Pessoa({"classificacao_id", classif, "n_identificador", Unico("").Trim}.Concat(Extras).ToArray)
        ' The payments are handed over before the accounts because their subquery finds the
        ' member's payments through contas_receber; if the accounts were deleted first, the
        ' subquery would match nothing.
        d.AoFim("delete from contas_receber_pagtos where conta_receber_id in (select id from contas_receber where pessoa_id = " & p & ")")
        d.AoFim("delete from contas_receber where pessoa_id = " & p)
        d.AoFim("delete from produtos_estoque where pessoa_id = " & p)
        Return p
    End Function

    Private Shared Function Produto(ByVal d As Cenario, ByVal Descricao As String, ByVal Estoque As Double, ByVal Preco As Double) As String
        ' The product code is the first 8 characters of a unique string, and it is the text that
        ' Vende later types into the code box.
        Dim codigo As String = Unico("").Trim.Substring(0, 8)
        ' The column list and the values match by position: the code, the description, the stock
        ' (qt_disponivel) and the sale price (valor_venda).
        d.Novo("produtos", "codigo, descricao, qt_disponivel, valor_venda", codigo, Descricao, Estoque, Preco)
        Return codigo
    End Function

    ''' <summary>The screen shown (Load run), the member of that number found by the search button.</summary>
    Private Shared Function Caixa(ByVal d As Cenario, ByVal PessoaID As Integer) As frmCONSUMO_PRINCIPAL
        ' The session is set before the form is built and shown, so Load, which Show runs, already
        ' works against this scenario's database.
        modPRINCIPAL.DLLSessao = d.Sessao
        Dim frm As New frmCONSUMO_PRINCIPAL
        frm.Show()
        frm.cboBUSCA_TIPO.SelectedIndex = 0
        ' The search box gets the member's n_identificador as stored, so the search button finds
        ' exactly the row that Socio created.
        frm.txtBUSCA_NUMERO.Text = CStr(Valor("select n_identificador from pessoas where id = " & PessoaID))
        frm.btnLOCALIZAR.PerformClick()
        Return frm
    End Function

    ''' <summary>Types the code, leaves the box, types the quantity, leaves it and adds the item.</summary>
    Private Shared Sub Vende(ByVal frm As frmCONSUMO_PRINCIPAL, ByVal Codigo As String, ByVal Quantidade As String)
        frm.txtPRODUTO_CODIGO.Text = Codigo
        ' Setting Text raises no LostFocus, so the form's own handler is called by name, with no
        ' sender and EventArgs.Empty, as leaving the box would call it.
        Janelas.Invoca(frm, "txtPRODUTO_CODIGO_LostFocus", Nothing, EventArgs.Empty)
        frm.txtQUANTIDADE.Text = Quantidade
        Janelas.Invoca(frm, "txtQUANTIDADE_LostFocus", Nothing, EventArgs.Empty)
        frm.btnADICIONAR.PerformClick()
    End Sub

    ''' <summary>Disposes the screen, its message timer stopped (closing it would end the application).</summary>
    Private Shared Sub Fecha(ByVal frm As frmCONSUMO_PRINCIPAL)
        ' tmrMSG is reached as a non-public instance property through reflection; if the form had
        ' no such property, GetProperty would return Nothing and this line would throw.
        DirectCast(frm.GetType.GetProperty("tmrMSG", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Timer).Stop()
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub VendaDeDoisProdutosFechaEmContasEstoqueETicket()
        Using d As New Cenario
            ' The form asks about the payment term, uses payment form 0 as the default and prints
            ' a ticket when the sale is saved.
            d.Config("CONFIG_FC_perguntar_aprazo_avista", "True")
            d.Config("CONFIG_FC_forma_pagto_padrao", "0")
            d.Config("CONFIG_FC_imprimir_ticket_ao_salvar", "True")
            Dim p = Socio(d)
            Dim refri = Produto(d, "Refrigerante", 10, 5.5), agua = Produto(d, "Água", 3, 2)
            ' The ticket printer writes to impressora.txt in the application path.
            Dim ticket As String = IO.Path.Combine(d.Sessao.CaminhoApp, "impressora.txt")
            ' The file may already hold earlier tickets, so its length is kept (0 when it is
            ' missing) and the reading later starts there; at 500 bytes, only text from byte 500
            ' on is read.
            Dim antes As Long = If(IO.File.Exists(ticket), New IO.FileInfo(ticket).Length, 0)

            Dim frm = Caixa(d, p)
            Try
                Assert.Equal(d.Nome(p), frm.txtNOME.Text)
                Vende(frm, refri, "2")
                Vende(frm, agua, "1")
                ' The total is 2 × 5,50 + 1 × 2,00 = 13,00, shown with a decimal comma.
                Assert.Equal("13,00", frm.lblTOTAL.Text)
                ' The question comes with the default (cash) chosen; OK keeps it.
                Using New Janelas(Sub(f) If TypeOf f Is frmCONSUMO_PERGUNTA_FORMA_PAGTO Then DirectCast(f, frmCONSUMO_PERGUNTA_FORMA_PAGTO).btnOK.PerformClick())
                    frm.btnFECHAR_VENDA.PerformClick()
                End Using
                ' A closed sale empties the items grid.
                Assert.Equal(0, frm.dgvITENS.Rows.Count)
            Finally
                Fecha(frm)
            End Try

            ' There is one account per item, in id order: 2 × 5.50 = 11.00 and 1 × 2.00 = 2.00,
            ' and bool_and is true only if both are marked paid.
            Assert.Equal("11.00 2.00 true", CStr(Valor("select string_agg(valor || '', ' ' order by id) || ' ' || bool_and(quitado) from contas_receber where pessoa_id = " & p)))
            ' The payments on those accounts add up to the whole sale, 13.
            Assert.Equal(13D, CDec(Valor("select sum(pagto_valor) from contas_receber_pagtos where conta_receber_id in (select id from contas_receber where pessoa_id = " & p & ")")))
            ' The stock drops by what was sold, 10 − 2 = 8 and 3 − 1 = 2, printed with the three
            ' decimals the column keeps.
            Assert.Equal("8.000 2.000", CStr(Valor("select string_agg(qt_disponivel || '', ' ' order by id) from produtos where codigo in ('" & refri & "', '" & agua & "')")))
            ' Each item sold writes one outgoing stock row (negative quantity, tipo_origem 0) for
            ' this member, so there are 2 in all.
            Assert.Equal(2L, CLng(Valor("select count(*) from produtos_estoque where tipo_origem = 0 and quantidade < 0 and pessoa_id = " & p)))

            Dim texto As String
            Using leitor As New IO.StreamReader(ticket)
                ' The seek is done before anything is read, so the reader has nothing buffered yet
                ' and starts at the ticket this sale appended.
                leitor.BaseStream.Seek(antes, IO.SeekOrigin.Begin)
                texto = leitor.ReadToEnd
            End Using
            Assert.StartsWith("Clube" & Environment.NewLine, texto)
            ' Each ticket line is the code, then the description padded to a fixed width, then the
            ' price, the quantity and the line total: 5,50 × 2,00 = 11,00.
            Assert.Contains(refri & "Refrigerante       5,50   2,00   11,00  ", texto)
            Assert.Contains(agua & "Água               2,00   1,00   2,00   ", texto)
            Assert.Contains("Total: " & Space(34) & "13,00", texto)
        End Using
    End Sub

    <Fact>
    Public Sub VisitanteSenhaErradaEEstoqueCurtoSaoRecusados()
        Using d As New Cenario
            ' The payment question and the ticket are turned off here, so each refusal comes from
            ' the checks alone.
            d.Config("CONFIG_FC_perguntar_aprazo_avista", "False")
            d.Config("CONFIG_FC_imprimir_ticket_ao_salvar", "False")
            ' Classification 1 is the visitors' one, so this member is expected to be refused with
            ' the "Visitante" message.
            Dim visitante = Socio(d, "classificacao_id", 1)
            ' The member's password is 1234, and the handler below types 4321.
            Dim comSenha = Socio(d, "senha_consumo", "1234")
            Dim socioPessoa = Socio(d)
            ' With a stock of 1, buying 2 is short by one unit, which gives the "faltando" case.
            Dim refri = Produto(d, "Refrigerante", 1, 5.5)

            ' Each sale is refused and leaves its items on the screen.
            For Each caso In {Tuple.Create(visitante, "Visitante"), Tuple.Create(comSenha, "Senha incorreta"), Tuple.Create(socioPessoa, "faltando")}
                Dim frm = Caixa(d, caso.Item1)
                Try
                    ' Only the plain member asks for 2, more than the stock; the other two ask for
                    ' 1, so their refusal comes only from the visitor and password checks.
                    Vende(frm, refri, If(caso.Item1 = socioPessoa, "2", "1"))
                    ' A wrong password keeps the password window open, saying so, until it is closed.
                    Dim senhaDita As String = ""
                    Using j As New Janelas(Sub(f)
                                                                 Dim senha = TryCast(f, frmCONSUMO_SENHA)
                                                                 If senha Is Nothing Then Exit Sub
                                                                 senha.txtSENHA.Text = "4321"
                                                                 senha.btnOK.PerformClick()
                                                                 ' After OK, a window that is still visible has
                                                                 ' refused the password, so its message label is
                                                                 ' kept.
                                                                 If senha.Visible Then senhaDita = senha.lblMENSAGEM.Text
                                                             End Sub)
                        frm.btnFECHAR_VENDA.PerformClick()
                        ' The expected text may be in any message collected by Janelas or in the
                        ' password window's label.
                        Assert.Contains(j.Textos.Concat({senhaDita}), Function(t) t.Contains(caso.Item2))
                    End Using
                    ' A refused sale keeps its one item on the screen.
                    Assert.Equal(1, frm.dgvITENS.Rows.Count)
                Finally
                    Fecha(frm)
                End Try
            Next

            ' None of the three refusals wrote an account.
            Assert.Equal(0L, CLng(Valor("select count(*) from contas_receber where pessoa_id in (" & visitante & ", " & comSenha & ", " & socioPessoa & ")")))
            ' The stock is unchanged, still 1.
            Assert.Equal(1D, CDec(Valor("select qt_disponivel from produtos where codigo = '" & refri & "'")))
        End Using
    End Sub

End Class
