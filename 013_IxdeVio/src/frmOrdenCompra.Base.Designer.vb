Partial Class frmOrdenCompra
    Inherits AbstractForm

End Class
