Namespace Global.Galnelia.Comum

    ''' <summary>
    ''' The processes (table processos) the online server runs on an access, a state change or a sensor: a process
    ''' fires the relays of its special equipment (equipamento_especial_id) for the seconds in tempos_reles
    ''' ("t1;t2;..."), through the server that runs it. A process without a special equipment does nothing.
    ''' </summary>
    Public Class Processos
        Private minhaSESSAO As Sessao

        Sub New(ByRef SessaoAtual As Sessao)
            minhaSESSAO = SessaoAtual
        End Sub

        Public Sub ExecutaProcesso(ByVal ProcessoID As Integer, ByVal Servidor As Clube.ComunicacaoOnline)
            Using dt As DataTable = New Consultas(minhaSESSAO).RetornaTabela("select equipamento_especial_id, tempos_reles from processos where id = " & ProcessoID, 0, False)
                If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("equipamento_especial_id")) Then Exit Sub
                Servidor.EquipEspeciasAcionarRele(CInt(dt.Rows(0)("equipamento_especial_id")), dt.Rows(0)("tempos_reles").ToString)
            End Using
        End Sub

        ''' <summary>The same process, run for an access of the person (who changes nothing in what it does).</summary>
        Public Sub ExecutaProcesso(ByVal ProcessoID As Integer, ByVal PessoaID As Integer, ByVal Servidor As Clube.ComunicacaoOnline)
            ExecutaProcesso(ProcessoID, Servidor)
        End Sub
    End Class

End Namespace
