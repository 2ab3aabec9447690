''' <summary>The program's name and version (menu Ajuda, Sobre o Sistema).</summary>
Public Class frmSOBRE
    Inherits frmJANELA

    ''' <summary>
    ''' A fixed, non-resizable dialog. Its one label shows the program's name, then the translated
    ''' word for version and the assembly's version in its four-part form.
    ''' </summary>
    Public Sub New()
        MyBase.New("Sobre o Sistema")
        Me.ClientSize = New Size(360, 110)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Controls.Add(New Label With {.Name = "lblVERSAO", .AutoSize = True, .Location = New Point(20, 25),
                                        .Text = NomePrograma & vbNewLine & vbNewLine & DLLSessao.TraduzPalavra("Versão", False, False) & " " & My.Application.Info.Version.ToString})
    End Sub
End Class
