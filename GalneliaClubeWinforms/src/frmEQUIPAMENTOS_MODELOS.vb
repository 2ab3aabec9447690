''' <summary>
''' The generic file-based equipment models (table equipamentos_modelos): the programs that
''' configure a model and collect its punch file, and the positions of the fields in that file
''' (ComunicacaoOffline reads them for an equipment whose tipo is the model's id). Opened from the special settings.
''' </summary>
Public Class frmEQUIPAMENTOS_MODELOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("equipamentos_modelos", "Modelos de Equipamentos")
    End Sub
End Class
