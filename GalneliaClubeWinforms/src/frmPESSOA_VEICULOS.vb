''' <summary>
''' The vehicles of one person: every registered vehicle (menu Veículos) with a tick on those the
''' person uses. OK hands the ticked ones back (RetornaVeiculos); the person record links them when
''' it saves.
''' </summary>
Public Class frmPESSOA_VEICULOS

    Private dtVEICULOS As DataTable

    ''' <summary>Lists the vehicles, ticking those linked to the person.</summary>
    Public Sub InformarPessoa(ByVal PessoaID As Integer)
        dtVEICULOS = New Comum.Consultas(DLLSessao).RetornaTabela("select id, placa, marca, modelo, cor from veiculos order by placa", 0, False)
        dtVEICULOS.Columns.Add("usa", GetType(Boolean)).SetOrdinal(0)

        Dim ligados As String = New Comum.Veiculos(DLLSessao).RetornaLigacoesVeiculos(PessoaID).Trim("("c, ")"c)
        For Each dr As DataRow In dtVEICULOS.Rows
            dr("usa") = Array.IndexOf(ligados.Split(","c), dr("id").ToString) <> -1
        Next

        dgvVEICULOS.DataSource = dtVEICULOS
        dgvVEICULOS.Columns("id").Visible = False
        For Each coluna As DataGridViewColumn In dgvVEICULOS.Columns
            coluna.ReadOnly = coluna.Name <> "usa"
        Next
        dgvVEICULOS.Columns("usa").HeaderText = "Usa"
        dgvVEICULOS.Columns("placa").HeaderText = "Placa"
        dgvVEICULOS.Columns("marca").HeaderText = "Marca"
        dgvVEICULOS.Columns("modelo").HeaderText = "Modelo"
        dgvVEICULOS.Columns("cor").HeaderText = "Cor"
        DLLSessao.TraduzGrid(dgvVEICULOS)
    End Sub

    ''' <summary>The ticked vehicles as "(3,7)"; "" when none.</summary>
    Public Function RetornaVeiculos() As String
        dgvVEICULOS.EndEdit()
        Dim ids As New List(Of String)
        For Each dr As DataRow In dtVEICULOS.Rows
            If CBool(dr("usa")) Then ids.Add(dr("id").ToString)
        Next
        If ids.Count = 0 Then Return ""
        Return "(" & String.Join(",", ids) & ")"
    End Function

    Private Sub frmPESSOA_VEICULOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub
End Class
