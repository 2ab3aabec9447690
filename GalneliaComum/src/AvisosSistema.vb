''' <summary>
''' The notices the main window shows at start, each switched on and tuned by its row in
''' avisos_sistema (id 1 birthdays, 2 overdue receivables, 3 overdue agenda entries; ativo, dias).
''' Each check returns True when there is something to tell, with how many (Quantidade) and the
''' row's days (Dias).
''' </summary>
Public Class AvisosSistema
    Private minhaSESSAO As Sessao

    Private Const AVISO_ANIVERSARIANTES As Integer = 1
    Private Const AVISO_CONTAS_ATRASO As Integer = 2
    Private Const AVISO_AGENDA_ATRASO As Integer = 3

    Public Sub New(ByVal SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    ''' <summary>People (not switched off) whose birthday falls today or in the next Dias days.</summary>
    Public Function VerificaAniversariantes(ByRef Quantidade As Integer, ByRef Dias As Integer) As Boolean
        If Not LeAviso(AVISO_ANIVERSARIANTES, Dias) Then Return False

        Quantidade = 0
        Using dt As DataTable = New Consultas(minhaSESSAO).RetornaTabela("select nascimento from pessoas where nascimento is not null and estado <> " & CInt(enumSTATUS.Excluido))
            For Each linha As DataRow In dt.Rows
                Dim nascimento As Date = CDate(linha(0))
                For d As Integer = 0 To Dias
                    Dim dia As Date = Today.AddDays(d)
                    If nascimento.Day = dia.Day AndAlso nascimento.Month = dia.Month Then
                        Quantidade += 1
                        Exit For
                    End If
                Next
            Next
        End Using
        Return Quantidade > 0
    End Function

    ''' <summary>Receivables not paid whose due date passed more than Dias days ago.</summary>
    Public Function VerificaContasEmAtraso(ByRef Quantidade As Integer, ByRef Dias As Integer) As Boolean
        If Not LeAviso(AVISO_CONTAS_ATRASO, Dias) Then Return False
        Quantidade = CInt(Valor(minhaSESSAO, "select count(*) from contas_receber where quitado = false and vencimento < @p0", Today.AddDays(-Dias)))
        Return Quantidade > 0
    End Function

    ''' <summary>Agenda entries not done whose date passed more than Dias days ago.</summary>
    Public Function VerificaAgendas(ByRef Quantidade As Integer, ByRef Dias As Integer) As Boolean
        If Not LeAviso(AVISO_AGENDA_ATRASO, Dias) Then Return False
        Quantidade = CInt(Valor(minhaSESSAO, "select count(*) from agenda where concluido = false and data < @p0", Today.AddDays(-Dias)))
        Return Quantidade > 0
    End Function

    ''' <summary>True when the notice is switched on; its days go to Dias.</summary>
    Private Function LeAviso(ByVal ID As Integer, ByRef Dias As Integer) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select ativo, dias from avisos_sistema where id = @p0", ID)
            If dt.Rows.Count = 0 OrElse Not CBool(dt.Rows(0)("ativo")) Then Return False
            Dias = LeInteiro(dt.Rows(0), "dias")
        End Using
        Return True
    End Function
End Class
