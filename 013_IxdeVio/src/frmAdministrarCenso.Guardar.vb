' Handles the save and exit buttons of the census form. Saving first checks that every total box
' holds a number and that tx.HayErrores returns only blank text, then asks the user to confirm. On
' Yes it copies the individual box values into dtoConteosConcentradoRaciones; boxes that are
' disabled are skipped, and so are collation fields whose number is missing from
' listHorariosValidos, so those fields keep whatever the object already held. The filled object
' and bEditado then go to the owning frmConcentradoRaciones before this form closes. Option
' Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Partial Public Class frmAdministrarCenso
    Inherits AbstractForm

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Try
            ' Precondition: this form must be shown with an frmConcentradoRaciones as its Owner,
            ' because any other owner type makes this cast throw, and the Catch below rewraps that
            ' error.
            Dim c As frmConcentradoRaciones = CType(Owner, frmConcentradoRaciones)
            ' The returned string is only tested for being non-blank after trimming, and any
            ' non-blank text blocks the save.
            sError = tx.HayErrores(Me)
            ' Or is not short-circuiting, so every test runs, which is harmless because each one
            ' only reads text. Only the fourteen total boxes are checked here. The individual
            ' cells converted with CInt below must also be numeric, or CInt throws and the Catch
            ' rewraps the error.
            If String.IsNullOrEmpty(txtTotalN2.Text) Or Not IsNumeric(txtTotalN2.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalN1.Text) Or Not IsNumeric(txtTotalN1.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalT2.Text) Or Not IsNumeric(txtTotalT2.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalT1.Text) Or Not IsNumeric(txtTotalT1.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalC3.Text) Or Not IsNumeric(txtTotalC3.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalC2.Text) Or Not IsNumeric(txtTotalC2.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalC1.Text) Or Not IsNumeric(txtTotalC1.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalDT1.Text) Or Not IsNumeric(txtTotalDT1.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalCM.Text) Or Not IsNumeric(txtTotalCM.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalCT2.Text) Or Not IsNumeric(txtTotalCT2.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalCV.Text) Or Not IsNumeric(txtTotalCV.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalCR.Text) Or Not IsNumeric(txtTotalCR.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalMT3.Text) Or Not IsNumeric(txtTotalMT3.Text.Trim()) Or _
               String.IsNullOrEmpty(txtTotalT4.Text) Or Not IsNumeric(txtTotalT4.Text.Trim()) Or _
               sError.Trim() <> "" Then
                ' Reached if any total is blank or non-numeric, or sError is non-blank. Nothing is
                ' copied and the form stays open.
                MsgBox("Deberá capturar todas las asistencias del censo, verifique nuevamente.", MsgBoxStyle.Exclamation, "Administrar Censo")
            Else
                ' Any answer other than Yes leaves the form open with the data object and the
                ' owner unchanged.
                If MsgBox("Recuerde que una vez guardados los cambios éstos no podrán ser editados. ¿Desea continuar?", MsgBoxStyle.YesNo, "Administrar Censo") = MsgBoxResult.Yes Then
                    ' Runs before any copying. bEditado is handed to the owner only afterwards, at
                    ' the end of the save.
                    VerificarEdicion()
                    dtoConteosConcentradoRaciones.iRacNorm2_Des = CInt(txtN2DT1.Text)
                    dtoConteosConcentradoRaciones.iRacNorm2_ColMat = CInt(txtN2CM.Text)
                    dtoConteosConcentradoRaciones.iRacNorm2_Com = CInt(txtN2CT2.Text)
                    dtoConteosConcentradoRaciones.iRacNorm2_ColVes = CInt(txtN2CV.Text)
                    If txtN2CR.Enabled Then
                        ' One box feeds two fields, each gated by its own number in
                        ' listHorariosValidos. If the list holds both 70 and 72 and the box reads
                        ' 8, both fields become 8. If it holds neither, neither field changes even
                        ' though the box is enabled.
                        If listHorariosValidos.Contains(70) Then dtoConteosConcentradoRaciones.iRacNorm2_ColRef1 = CInt(txtN2CR.Text)
                        If listHorariosValidos.Contains(72) Then dtoConteosConcentradoRaciones.iRacNorm2_ColRef2 = CInt(txtN2CR.Text)
                    End If
                    If txtN2MT3.Enabled Then dtoConteosConcentradoRaciones.iRacNorm2_Mer = CInt(txtN2MT3.Text)

                    dtoConteosConcentradoRaciones.iRacNorm1_Des = CInt(txtN1DT1.Text)
                    dtoConteosConcentradoRaciones.iRacNorm1_ColMat = CInt(txtN1CM.Text)
                    dtoConteosConcentradoRaciones.iRacNorm1_Com = CInt(txtN1CT2.Text)
                    dtoConteosConcentradoRaciones.iRacNorm1_ColVes = CInt(txtN1CV.Text)
                    If txtN1CR.Enabled Then
                        If listHorariosValidos.Contains(61) Then dtoConteosConcentradoRaciones.iRacNorm1_ColRef1 = CInt(txtN1CR.Text)
                        If listHorariosValidos.Contains(63) Then dtoConteosConcentradoRaciones.iRacNorm1_ColRef2 = CInt(txtN1CR.Text)
                    End If
                    If txtN1MT3.Enabled Then dtoConteosConcentradoRaciones.iRacNorm1_Mer = CInt(txtN1MT3.Text)

                    dtoConteosConcentradoRaciones.iRacTran2_Des = CInt(txtT2DT1.Text)
                    ' Des and Tom1 receive the same box value, so an entry of 12 sets both to 12.
                    ' The Com/Tom2 and Mer/Tom3 pairs below follow the same pattern.
                    dtoConteosConcentradoRaciones.iRacTran2_Tom1 = CInt(txtT2DT1.Text)
                    dtoConteosConcentradoRaciones.iRacTran2_Com = CInt(txtT2CT2.Text)
                    dtoConteosConcentradoRaciones.iRacTran2_Tom2 = CInt(txtT2CT2.Text)
                    If txtT2CR.Enabled Then
                        If listHorariosValidos.Contains(53) Then dtoConteosConcentradoRaciones.iRacTran2_ColRef1 = CInt(txtT2CR.Text)
                        If listHorariosValidos.Contains(56) Then dtoConteosConcentradoRaciones.iRacTran2_ColRef2 = CInt(txtT2CR.Text)
                    End If
                    If txtT2MT3.Enabled Then
                        dtoConteosConcentradoRaciones.iRacTran2_Mer = CInt(txtT2MT3.Text)
                        dtoConteosConcentradoRaciones.iRacTran2_Tom3 = CInt(txtT2MT3.Text)
                    End If

                    dtoConteosConcentradoRaciones.iRacTran1_Des = CInt(txtT1DT1.Text)
                    dtoConteosConcentradoRaciones.iRacTran1_Tom1 = CInt(txtT1DT1.Text)
                    dtoConteosConcentradoRaciones.iRacTran1_Com = CInt(txtT1CT2.Text)
                    dtoConteosConcentradoRaciones.iRacTran1_Tom2 = CInt(txtT1CT2.Text)
                    If txtT1CR.Enabled Then
                        If listHorariosValidos.Contains(44) Then dtoConteosConcentradoRaciones.iRacTran1_ColRef1 = CInt(txtT1CR.Text)
                        If listHorariosValidos.Contains(47) Then dtoConteosConcentradoRaciones.iRacTran1_ColRef2 = CInt(txtT1CR.Text)
                    End If
                    If txtT1MT3.Enabled Then
                        dtoConteosConcentradoRaciones.iRacTran1_Mer = CInt(txtT1MT3.Text)
                        dtoConteosConcentradoRaciones.iRacTran1_Tom3 = CInt(txtT1MT3.Text)
                    End If

                    dtoConteosConcentradoRaciones.iRacComp3_Des = CInt(txtC3DT1.Text)
                    dtoConteosConcentradoRaciones.iRacComp3_Tom1 = CInt(txtC3DT1.Text)
                    dtoConteosConcentradoRaciones.iRacComp3_Com = CInt(txtC3CT2.Text)
                    dtoConteosConcentradoRaciones.iRacComp3_Tom2 = CInt(txtC3CT2.Text)
                    If txtC3MT3.Enabled Then
                        dtoConteosConcentradoRaciones.iRacComp3_Mer = CInt(txtC3MT3.Text)
                        dtoConteosConcentradoRaciones.iRacComp3_Tom3 = CInt(txtC3MT3.Text)
                    End If
                    ' Tom4 is written only for the C rows, and only when its box is enabled.
                    If txtC3T4.Enabled Then dtoConteosConcentradoRaciones.iRacComp3_Tom4 = CInt(txtC3T4.Text)

                    dtoConteosConcentradoRaciones.iRacComp1_Des = CInt(txtC1DT1.Text)
                    dtoConteosConcentradoRaciones.iRacComp1_Tom1 = CInt(txtC1DT1.Text)
                    dtoConteosConcentradoRaciones.iRacComp1_Com = CInt(txtC1CT2.Text)
                    dtoConteosConcentradoRaciones.iRacComp1_Tom2 = CInt(txtC1CT2.Text)
                    ' For this row the MT3 box fills only Tom3. Unlike the C3 and C2 rows, no Mer
                    ' field is set.
                    If txtC1MT3.Enabled Then dtoConteosConcentradoRaciones.iRacComp1_Tom3 = CInt(txtC1MT3.Text)
                    If txtC1T4.Enabled Then dtoConteosConcentradoRaciones.iRacComp1_Tom4 = CInt(txtC1T4.Text)

                    dtoConteosConcentradoRaciones.iRacComp2_Des = CInt(txtC2DT1.Text)
                    dtoConteosConcentradoRaciones.iRacComp2_Tom1 = CInt(txtC2DT1.Text)
                    dtoConteosConcentradoRaciones.iRacComp2_Com = CInt(txtC2CT2.Text)
                    dtoConteosConcentradoRaciones.iRacComp2_Tom2 = CInt(txtC2CT2.Text)
                    If txtC2MT3.Enabled Then
                        dtoConteosConcentradoRaciones.iRacComp2_Mer = CInt(txtC2MT3.Text)
                        dtoConteosConcentradoRaciones.iRacComp2_Tom3 = CInt(txtC2MT3.Text)
                    End If
                    If txtC2T4.Enabled Then dtoConteosConcentradoRaciones.iRacComp2_Tom4 = CInt(txtC2T4.Text)

                    ' Hands the result to the owner: planning generation becomes available, census
                    ' viewing is switched off, and the owner receives the filled object and the
                    ' edit flag.
                    c.btnGenerarPlaneacionAtomatica.Enabled = True
                    c.btnVisualizarCenso.Enabled = False
                    c.ConteosCenso = dtoConteosConcentradoRaciones
                    c.CensoEditado = bEditado
                    ' The form closes only after the owner has been updated, so the owner never
                    ' sees a partial result from a successful save.
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            ' Throws a new plain Exception whose message carries the original's full ToString
            ' text, including its stack trace. The original exception is not attached as
            ' InnerException.
            Throw New Exception("btnGuardar :" & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching dtoConteosConcentradoRaciones or the owner, so nothing typed on this
    ''' form is kept.
    ''' </summary>
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
End Class
