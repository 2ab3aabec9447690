''' <summary>
''' Fingerprint templates sent to or read from a device: one row per template, columns n_identificador,
''' dedo, master, panico, template_codigo and tipo_biometria (the ScannersDigitais.TiposBiometrias value).
''' </summary>
Public Class DataTableListaDigitais
    Inherits DataTable

    ''' <summary>Session of the caller; the callers set it, nothing here reads it.</summary>
    Public minhaSESSAO As Sessao

    Public Sub New()
        MyBase.New("ListaDigitais")
        Columns.Add("n_identificador", GetType(String))
        Columns.Add("dedo", GetType(String))
        Columns.Add("master", GetType(Boolean))
        Columns.Add("panico", GetType(Boolean))
        Columns.Add("template_codigo", GetType(String))
        Columns.Add("tipo_biometria", GetType(Integer))
    End Sub

    Public Sub IncluirLinha(ByVal NIdentificador As String, ByVal Dedo As String, ByVal Master As Boolean,
                            ByVal Panico As Boolean, ByVal TemplateCodigo As String, ByVal TipoBiometria As Integer)
        Rows.Add(NIdentificador, Dedo, Master, Panico, TemplateCodigo, TipoBiometria)
    End Sub
End Class
