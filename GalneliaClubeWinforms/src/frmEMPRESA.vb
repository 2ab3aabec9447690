''' <summary>Register of table empresas.</summary>
Public Class frmEMPRESA
    Inherits frmTABELA

    Public Sub New()
        ' Lists only these columns, ordered by id so row 1 comes first.
        MyBase.New("empresas", "Empresas", "select id, nome, cnpj, inscricao, endereco, bairro, cidade, uf, cep, telefone, fax, responsavel, obs from empresas order by id")
    End Sub
End Class
