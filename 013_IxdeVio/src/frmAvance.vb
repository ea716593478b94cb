''' <summary>
''' A progress window that zeroes its two progress bars when it loads and shows status text through
''' mensajeAvance; it refuses to close until CerrarForma is set to True, so callers must set it
''' before calling Close.
''' </summary>
Public Class frmAvance

    Private _cerrar As Boolean = False

#Region "Propiedades"
    Public Property CerrarForma() As Object
        Get
            Return _cerrar
        End Get
        Set(ByVal value As Object)
            _cerrar = value
        End Set
    End Property
#End Region

    Private Sub frmAvance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pgAvanceSC.Value = 0
        pgAvanceCS.Value = 0
        lblMensaje.Refresh()
        lblDescarga.Refresh()
        lblEnvio.Refresh()
        lblAvisoAvance.Refresh()
    End Sub

    Private Sub frmAvance_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _cerrar Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub


    Public Sub mensajeAvance(ByVal mensaje As String)
        lblAvisoAvance.Text = mensaje
        ' Refresh repaints at once, so the text appears even while the caller keeps the UI thread
        ' busy.
        lblAvisoAvance.Refresh()
        Me.Refresh()
    End Sub
End Class
