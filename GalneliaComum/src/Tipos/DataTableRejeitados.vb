''' <summary>Offline records that could not be imported, with the reason (column motivo, a TiposMotivos value).</summary>
Public Class DataTableRejeitados
    Inherits DataTable

    ''' <summary>
    ''' Stored in motivo as an integer: HoraInvalida is 0 and MatriculaNaoEncontrada is 1.
    ''' </summary>
    Public Enum TiposMotivos
        HoraInvalida
        MatriculaNaoEncontrada
    End Enum

    Public Sub New()
        MyBase.New("Rejeitados")
        ' Every column but motivo is String, so a rejected date or hour keeps its text even when
        ' it cannot be parsed.
        Columns.Add("matricula", GetType(String))
        Columns.Add("data", GetType(String))
        Columns.Add("hora", GetType(String))
        Columns.Add("equipamento", GetType(String))
        Columns.Add("motivo", GetType(Integer))
    End Sub

    Public Sub IncluirLinha(ByVal Matricula As String, ByVal Data As String, ByVal Hora As String,
                            ByVal EquipamentoCodigo As String, ByVal Motivo As TiposMotivos)
        ' Values follow the column order set in New; the cast gives the Integer column the enum's
        ' number.
        Rows.Add(Matricula, Data, Hora, EquipamentoCodigo, CInt(Motivo))
    End Sub
End Class
