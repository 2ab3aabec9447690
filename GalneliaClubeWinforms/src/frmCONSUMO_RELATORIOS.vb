''' <summary>
''' The point of sale's reports: the four of the products (Relatorios.DtRelConsumo*), the same
''' screen as the main program's frmREL_PRODUTOS.
''' </summary>
Public Class frmCONSUMO_RELATORIOS
    Inherits frmREL_PRODUTOS
End Class
