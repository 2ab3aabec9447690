''' <summary>Register of table usuarios: a password typed in the grid is stored as its hash.</summary>
Public Class frmUSUARIOS
    Inherits frmTABELA

    Public Sub New()
        MyBase.New("usuarios", "Usuários")
    End Sub

    Protected Overrides Sub AntesDeSalvar(ByVal Dados As DataTable)
        For Each linha As DataRow In Dados.Rows
            If linha.RowState = DataRowState.Added OrElse (linha.RowState = DataRowState.Modified AndAlso Not linha("senha").Equals(linha("senha", DataRowVersion.Original))) Then
                linha("senha") = Comum.Usuarios.CriptografaSenha(linha("senha").ToString)
            End If
        Next
    End Sub
End Class
