Imports System.Data
Imports System.Windows.Forms
Imports Xunit

Namespace ControlPoblacion

    ''' <summary>
    ''' Registro de Justificaciones (frmJustificacion, frmJustificacionDetalle): a child's absence
    ''' justified, listed for its room and day, and deleted.
    ''' </summary>
    Public Class JustificacionTests

        ''' <summary>
        ''' Fills frmJustificacionDetalle with the child (or none) and accepts it, once, after the
        ''' tick (the messages Aceptar opens are closed by the next ticks).
        ''' </summary>
        Private Shared Function Detalle(ByVal curp As String, ByVal dia As Date) As Func(Of Form, Boolean)
            ' enviado lives in the closure, so each Func that Detalle returns fills a detail form
            ' at most once.
            Dim enviado As Boolean = False
            Return Function(f As Form)
                       ' Any other dialog gets False, so this answer does not claim it.
                       If Not TypeOf f Is Global.IxdeVio.frmJustificacionDetalle Then Return False
                       ' Later ticks that find the detail form still open get True without
                       ' touching it again while the posted work is pending or running.
                       If enviado Then Return True
                       enviado = True
                       ' BeginInvoke queues the filling on the form's message loop, so this
                       ' function returns first. The click then runs inside the dialog's own loop,
                       ' where later ticks can close the messages Aceptar opens.
                       f.BeginInvoke(New MethodInvoker(Sub()
                                                           Busca(Of TextBox)(f, "txtCurp").Text = curp
                                                           Busca(Of DateTimePicker)(f, "dtFechaDe").Value = dia
                                                           Busca(Of DateTimePicker)(f, "dtFechaHasta").Value = dia
                                                           Busca(Of Global.IxdeVio.TextValidator)(f, "txtObservaciones").Text = "ENFERMEDAD"
                                                           Pulsa(f, "btnAceptar")
                                                           ' If Aceptar leaves the form open, for instance when
                                                           ' its data is rejected, the form is closed so that
                                                           ' btnAgregar can return.
                                                           If f.Visible Then f.Close()
                                                       End Sub))
                       Return True
                   End Function
        End Function

        <Fact>
        Public Sub Justificacion_SeAgregaSeListaYSeElimina()
            Unidad()
            Dim dia As Date = DiaHabil()
            Dim curp As String = Nino(dia.AddMonths(-1))
            Try
                ' The detail dialog that btnAgregar opens is answered by Detalle with this child
                ' and a one-day range on dia.
                Using dialogos As New Avisos() With {.Responde = Detalle(curp, dia)}, main As New Global.IxdeVio.frmMain()
                    Dim frm As Global.IxdeVio.frmJustificacion = AbreDesdeMenu(Of Global.IxdeVio.frmJustificacion)(main, "opcCtrlPobRegistroJustificaciones_Click")
                    Busca(Of ComboBox)(frm, "cbSala").SelectedValue = "Z91"
                    Busca(Of ComboBox)(frm, "cbTurno").SelectedValue = "01"
                    Busca(Of DateTimePicker)(frm, "dtFecha").Value = dia
                    Pulsa(frm, "btnAgregar")
                    Assert.Contains(dialogos.Textos, Function(t) t.Contains("se Justificaron satisfactoriamente"))
                    Dim grid As DataGridView = Busca(Of DataGridView)(frm, "dgvJustificaciones")
                    Assert.Contains(grid.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells(0).Value) = curp)
                    ' Exactly one justification row is stored for the child, because the range
                    ' runs from dia to dia.
                    Assert.Equal(1L, CLng(Sql("select count(*) from justificaciones where CURPNino = @p0", curp)))

                    ' The row to delete is chosen by making a cell of the child's row current
                    ' before btnEliminar is pressed.
                    grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = curp).Cells(0)
                    Pulsa(frm, "btnEliminar")
                End Using
                ' This is checked once the forms are disposed: btnEliminar removed the stored row.
                Assert.Equal(0L, CLng(Sql("select count(*) from justificaciones where CURPNino = @p0", curp)))
            Finally
                Borra(curp)
            End Try
        End Sub

        <Fact>
        Public Sub Justificacion_SinNino_NoSeRegistra()
            Unidad()
            Dim dia As Date = DiaHabil()
            ' Detalle gets an empty CURP, so the detail form is accepted with no child, and the
            ' captured texts must include the warning asking for an enrolled child.
            Using dialogos As New Avisos() With {.Responde = Detalle("", dia)}, main As New Global.IxdeVio.frmMain()
                Dim frm As Global.IxdeVio.frmJustificacion = AbreDesdeMenu(Of Global.IxdeVio.frmJustificacion)(main, "opcCtrlPobRegistroJustificaciones_Click")
                Busca(Of ComboBox)(frm, "cbSala").SelectedValue = "Z91"
                ' Only the room is chosen, so turn and date keep the form's defaults.
                Pulsa(frm, "btnAgregar")
                Assert.Contains("Seleccione un niño inscrito para la fecha y la sala seleccionada.", dialogos.Textos)
            End Using
        End Sub

    End Class

End Namespace
