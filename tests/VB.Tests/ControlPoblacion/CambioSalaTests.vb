Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Cambio de Sala preescolar (frmNuevoCambioSala; its menu handler is in frmMain.4.vb): the
    ''' rooms and shifts it offers, and Guardar with no children to move.
    ''' </summary>
    Public Class CambioSalaTests

        <Fact>
        Public Sub CambioSala_SinNinos_NoEjecutaElCambio()
            Unidad()
            Using dialogos As New Avisos(), frm As New Global.IxdeVio.frmNuevoCambioSala()
                frm.Show()
                Assert.Equal(1, Busca(Of ComboBox)(frm, "cboTurno").Items.Count)
                Pulsa(frm, "btnEjecuta")
                Assert.Contains("No hay niños para efectuar el cambio de sala.", dialogos.Textos)
            End Using
        End Sub

    End Class

End Namespace
