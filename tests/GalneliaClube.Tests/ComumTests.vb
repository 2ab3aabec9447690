Imports Galnelia.Comum

''' <summary>The rules of modPUBLICO: the weekday columns, hours in seconds, the display texts.</summary>
Public Class ComumTests

    ''' <summary>
    ''' Horario_semana names the weekday column for the date, and that column alone is set true; the
    ''' loop then reads the row by position to check the name.
    ''' </summary>
    <Fact>
    Public Sub DiaDaSemanaDeHorarioSemanaEOMesmoLidoPorPosicao()
        Dim data As Date = #3/14/2024#
        Dim coluna As String = Horario_semana(data, NovaSessao())
        Executa("insert into horarios_itens (horario_id, inicio, fim, " & coluna & ") values (-1, '08:00', '09:00', true)")
        Dim linha As DataRow = New Consultas(NovaSessao()).RetornaTabela("select * from horarios_itens where horario_id = -1").Rows(0)

        For dia = 1 To 7
            ' With dia 1 to 7, dia + 3 reads columns 4 to 10, so the weekday columns must follow
            ' the four before them in Weekday order from Sunday. 14 March 2024 is a Thursday, so
            ' only dia 5 (column 8) is true.
            Assert.Equal(dia = Weekday(data), CBool(linha(dia + 3)))
        Next
        Executa("delete from horarios_itens where horario_id = -1")
    End Sub

    <Fact>
    Public Sub SegundosEHoraSegundosIdaEVolta()
        ' 7*3600 + 5*60 + 9 = 25509.
        Assert.Equal(25509, Segundos("07:05:09"))
        Assert.Equal("07:05:09", HoraSegundos(Segundos("07:05:09")))
        ' Hours past 23 are accepted, and minutes without seconds are read too.
        Assert.Equal(86400, Segundos("24:00"))
        Assert.Equal("25:00:00", HoraSegundos(90000))
        ' The fraction is dropped: 8*3600 + 30*60 = 30600.
        Assert.Equal(30600, Segundos("08:30:00.5000000"))
        ' 25509 seconds goes to "07:05:09", and Minutos gives 7*60 + 5 = 425, dropping the 9
        ' seconds.
        Assert.Equal(425, Minutos(HoraSegundos(25509)))
    End Sub

    <Fact>
    Public Sub CentralizaTextoNoDisplay()
        ' Five spaces are split with the smaller half, 2, on the left and 3 on the right.
        Assert.Equal("  ABC   ", CentralizaTexto("ABC", 8))
        Assert.Equal(16, CentralizaTexto("LIBERADO").Length)
        ' Text longer than the width is cut to it.
        Assert.Equal("ACESSO N", CentralizaTexto("ACESSO NEGADO", 8))
    End Sub

    <Fact>
    Public Sub TiraAcentosEZerosAEsquerda()
        Assert.Equal("SAIDA - Acao Sao Joao", Tira_Acentos("SAÍDA - Ação São João"))
        Assert.Equal("120", TiraZerosEsquerda("000120"))
        ' An all-zero text keeps a single "0" and never becomes empty.
        Assert.Equal("0", TiraZerosEsquerda("000"))
    End Sub
End Class
