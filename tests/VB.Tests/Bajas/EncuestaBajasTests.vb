Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Namespace Bajas

    ''' <summary>
    ''' The director's withdrawal survey (frmBajasEncuesta), opened from the survey alarm
    ''' (frmAlarmaEncuestaBajas): the questionnaire built from its catalogue, answered and saved.
    ''' </summary>
    Public Class EncuestaBajasTests

        ''' <summary>A questionnaire of one category: a reason (9901) and the exclusive "none" (9902).</summary>
        Private Shared Sub Cuestionario()
            ' on conflict do nothing lets the catalogue rows stay between runs and be inserted
            ' again without error.
            Sql("insert into tbl_encbajacategoria (IdCategoria, Orden, Categoria) values (9901, 1, 'MOTIVOS Z') on conflict do nothing")
            ' Only 9902 is Excluyente, so checking it rules out the other answer.
            Sql("insert into tbl_encbajapregunta (IdPregunta, Orden, Pregunta, Excluyente, TipoRespuesta) values " &
                "(9901, 1, 'CAMBIO DE DOMICILIO', false, 1), (9902, 2, 'NINGUNO', true, 1) on conflict do nothing")
            ' The link ids equal the question ids, which is why the asserts look up answers by
            ' IdCategoriaPregunta 9901 and 9902.
            Sql("insert into tbl_encbajacategoriapregunta (IdCategoriaPregunta, IdCategoria, IdPregunta) values (9901, 9901, 9901), (9902, 9901, 9902) on conflict do nothing")
        End Sub

        ''' <summary>Answers the survey once (the reason checked, Aceptar) and Yes to the messages.</summary>
        Private Shared Function Responde(ByVal dialogos As Avisos, ByVal marca As String) As Func(Of Form, Boolean)
            ' The survey is filled in once; later calls for the same form just return True.
            Dim enviado As Boolean = False
            Return Function(f As Form)
                       ' Any form with a private instance field msgbox_text is taken as a message
                       ' box: its text is recorded and it is answered Yes. This check comes before
                       ' the survey check, so messages raised while saving are answered too.
                       If f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing Then
                           dialogos.Textos.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                           f.DialogResult = DialogResult.Yes
                           Return True
                       End If
                       If Not TypeOf f Is Global.IxdeVio.frmBajasEncuesta Then Return False
                       If enviado Then Return True
                       enviado = True
                       f.BeginInvoke(New MethodInvoker(Sub()
                                                           ' marca names the checkbox to tick; an empty marca
                                                           ' ticks only "none".
                                                           If marca <> "" Then Busca(Of CheckBox)(f, marca).Checked = True
                                                           ' With a reason ticked, "none" is set unchecked
                                                           ' explicitly, so the exclusive pair never both end
                                                           ' up checked.
                                                           Busca(Of CheckBox)(f, "ckb9902").Checked = (marca = "")
                                                           Pulsa(f, "btnAceptar")
                                                           ' Closes the form if Aceptar left it open, so the
                                                           ' modal loop ends either way.
                                                           If f.Visible Then f.Close()
                                                       End Sub))
                       Return True
                   End Function
        End Function

        <Fact>
        Public Sub Encuesta_DesdeLaAlarma_GuardaLasRespuestasDeLaDirectora()
            Unidad()
            Cuestionario()
            Dim curp As String = Nino(Date.Today.AddMonths(-3), "ENCUESTA")
            Dim folio As Integer = CInt(Sql("select coalesce(max(Folio), 0) + 1 from solicitudes where Anio = 1997"))
            ' Status 4 puts the request in the state a withdrawal leaves it in.
            Sql("insert into solicitudes (Anio, Folio, CURPNino, CveEstatus, FechaEmision) values (1997, @p0, @p1, 4, now())", folio, curp)
            ' A withdrawal dated yesterday; returning Id gives the schedule key the asserts and
            ' cleanup use.
            Dim id As Integer = CInt(Sql("insert into tbl_encbajaprogramacion (Anio, Folio, Baja, CveMotivoBaja) values (1997, @p0, @p1, '07') returning Id", folio, Date.Today.AddDays(-1)))
            Try
                Using dialogos As New Avisos(), main As New Global.IxdeVio.frmMain()
                    ' The responder must be set before the alarm opens the survey modally.
                    dialogos.Responde = Responde(dialogos, "ckb9901")
                    Dim alarma As Global.IxdeVio.frmAlarmaEncuestaBajas = AbreDesdeMenu(Of Global.IxdeVio.frmAlarmaEncuestaBajas)(main, "PicAlarmaEncuestaBajas_Click")
                    Dim grid As DataGridView = Busca(Of DataGridView)(alarma, "dgvAlarma")
                    ' The row is found by its iId, because other schedules may be listed as well.
                    Dim fila As Integer = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells("iId").Value) = id).Index
                    ' Calls the private click handler directly with a cell event for that row,
                    ' which opens the survey.
                    alarma.GetType().GetMethod("dgvAlarma_CellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(alarma, New Object() {grid, New DataGridViewCellEventArgs(6, fila)})
                    ' Answered: the survey leaves the alarm's list.
                    Assert.DoesNotContain(grid.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells("iId").Value) = CStr(id))
                End Using
                ' The ticked reason is stored true and "none" false, one row per linked question.
                Assert.True(CBool(Sql("select Respuesta from tbl_encbajarespuesta where IdProgramacion = @p0 and IdCategoriaPregunta = 9901", id)))
                Assert.False(CBool(Sql("select Respuesta from tbl_encbajarespuesta where IdProgramacion = @p0 and IdCategoriaPregunta = 9902", id)))
                Assert.True(CBool(Sql("select CapturadaDirectora from tbl_encbajaprogramacion where Id = @p0", id)))
            Finally
                ' Answers, then the schedule, then the request, then the child; the catalogue rows
                ' are left in place.
                Sql("delete from tbl_encbajarespuesta where IdProgramacion = @p0", id)
                Sql("delete from tbl_encbajaprogramacion where Id = @p0", id)
                Sql("delete from solicitudes where CURPNino = @p0", curp)
                Borra(curp)
            End Try
        End Sub

    End Class

End Namespace
