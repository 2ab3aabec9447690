''' <summary>What the device screens share: combos of fixed options and jobs run beside the screen.</summary>
Public Module modEQUIPAMENTOS

    ''' <summary>
    ''' Fills the list with the options of Tipo (a number or enum type) worth 0, 1, 2 ... in the order
    ''' of the descriptions (translated); a description Nothing leaves that value out. Its table has the
    ''' columns valor and descricao; an enum's values are kept as such (a column typed by the enum would
    ''' keep its numbers, which SelectedValue would not match with the enum).
    ''' </summary>
    Public Sub EncheOpcoes(ByVal Lista As ListControl, ByVal Tipo As Type, ByVal ParamArray Descricoes() As String)
        Dim tabela As New DataTable
        tabela.Columns.Add("valor", If(Tipo.IsEnum, GetType(Object), Tipo))
        tabela.Columns.Add("descricao")

        For i = 0 To Descricoes.Length - 1
            If Descricoes(i) Is Nothing Then Continue For
            tabela.Rows.Add(If(Tipo.IsEnum, [Enum].ToObject(Tipo, i), Convert.ChangeType(i, Tipo)), DLLSessao.TraduzPalavra(Descricoes(i), False, False))
        Next

        Lista.DisplayMember = "descricao"
        Lista.ValueMember = "valor"
        Lista.DataSource = tabela
    End Sub

    ''' <summary>Runs the job on a thread of its own and lets the screen answer until it ends.</summary>
    Public Sub AguardaTrabalho(ByVal Trabalho As Threading.ThreadStart)
        Dim t As New Threading.Thread(Trabalho)
        t.Start()

        While t.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

End Module
