''' <summary>
''' A dialog that shows an error or information message. Each property reads and writes one control:
''' the two image visibilities, the title label and the error text box. A caller sets them before
''' showing the form, and Aceptar closes it.
''' </summary>
Public Class frmError

  Public Property ImagenErrorVisible() As Boolean
    Get
      Return ImagenError.Visible
    End Get
    Set(ByVal value As Boolean)
      ImagenError.Visible = value
    End Set
  End Property

  Public Property ImagenInfoVisible() As Boolean
    Get
      Return ImagenInfo.Visible
    End Get
    Set(ByVal value As Boolean)
      ImagenInfo.Visible = value
    End Set
  End Property

  Public Property TituloErrorText() As String
    Get
      Return lblTituloError.Text
    End Get
    Set(ByVal value As String)
      lblTituloError.Text = value
    End Set
  End Property

  Public Property ErrorText() As String
    Get
      Return txtError.Text
    End Get
    Set(ByVal value As String)
      txtError.Text = value
    End Set
  End Property

  Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
    Me.Close()
  End Sub

  Private Sub frmError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

  End Sub
End Class
