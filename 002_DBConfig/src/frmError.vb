Imports System.Windows.Forms
''' <summary>
''' Both icons share one position and start hidden, so callers should make only one of them visible.
''' </summary>
Public Class frmError

#Region "Propiedades"
    'Esta propiedad nos indica si el control ImagenError del formulario
    'está visible o no
    Public Property ImagenErrorVisible() As Boolean
        Get
            Return ImagenError.Visible
        End Get
        Set(ByVal value As Boolean)
            ImagenError.Visible = value
        End Set
    End Property

    'Esta propiedad nos indica si el control ImagenInfo del formulario
    'está visible o no
    Public Property ImagenInfoVisible() As Boolean
        Get
            Return ImagenInfo.Visible
        End Get
        Set(ByVal value As Boolean)
            ImagenInfo.Visible = value
        End Set
    End Property

    'Esta propiedad nos devuelve o establece el valor del control lblTituloError
    Public Property TituloErrorText() As String
        Get
            Return lblTituloError.Text
        End Get
        Set(ByVal value As String)
            ' The label auto-sizes, so a long title widens it to the right instead of wrapping.
            lblTituloError.Text = value
        End Set
    End Property

    'Esta propiedad nos devuelve o establece el valor del control txtError
    Public Property ErrorText() As String
        Get
            Return txtError.Text
        End Get
        Set(ByVal value As String)
            txtError.Text = value
        End Set
    End Property

#End Region

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub

    Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
