' Keeps the column totals of the count grid current and detects whether any count box differs from
' the values held in dtoConteosConcentradoRaciones. ActualizarTotalVertical recomputes the total
' box of the one column named by its code, then forces to zero any CR, MT3 or T4 column whose
' boxes are all disabled. VerificarEdicion compares the boxes against the matching dto fields, one
' by one, and stops comparing once bEditado turns True. Both methods read the same text boxes and
' treat a disabled CR, MT3 or T4 box as not counting. The CCT total is built from the txtTotalN2
' to txtTotalC1 boxes, not from the inputs, so those boxes need current values before a CCT call.
Option Compare Text
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa
Partial Public Class frmAdministrarCenso
    Inherits IxdeVio.AbstractForm


    ''' <summary>
    ''' Fills the total box of the column named by horarioAlimentacion. A code that matches no Case
    ''' changes no column total beyond the zeroing at the end.
    ''' </summary>
    Private Sub ActualizarTotalVertical(ByVal horarioAlimentacion As String)

        ' A non-blank error text from tx.HayErrores skips every update in this method, including
        ' the zeroing of disabled CR, MT3 and T4 columns.
        sError = tx.HayErrores(Me)
        If sError.Trim() = "" Then

            ' Option Compare Text makes these string cases case-insensitive, so "cm" also selects
            ' the CM branch.
            Select Case horarioAlimentacion
                Case "DT1"
                    ' The check uses the trimmed text, so a blank box gives "-". Any empty box
                    ' makes the whole column show "-" rather than a partial sum.
                    If String.IsNullOrEmpty(txtN2DT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtN1DT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtT2DT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtT1DT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtC3DT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtC2DT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtC1DT1.Text.Trim()) Then
                        txtTotalDT1.Text = "-"
                    Else
                        ' The Integer sum is stored in Text by implicit conversion. For example,
                        ' N2 "3", N1 "2", T2 "0", T1 "1", C3 "4", C2 "0" and C1 "5" show "15".
                        ' CInt rounds decimal text, so "2.6" counts as 3.
                        txtTotalDT1.Text = CInt(txtN2DT1.Text.Trim()) + _
                            CInt(txtN1DT1.Text.Trim()) + _
                            CInt(txtT2DT1.Text.Trim()) + _
                            CInt(txtT1DT1.Text.Trim()) + _
                            CInt(txtC3DT1.Text.Trim()) + _
                            CInt(txtC2DT1.Text.Trim()) + _
                            CInt(txtC1DT1.Text.Trim())
                    End If
                ' The CM and CV columns have only N2 and N1 boxes, so their totals add two values.
                Case "CM"
                    If String.IsNullOrEmpty(txtN2CM.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtN1CM.Text.Trim()) Then
                        txtTotalCM.Text = "-"
                    Else
                        txtTotalCM.Text = CInt(txtN2CM.Text.Trim()) + _
                            CInt(txtN1CM.Text.Trim())
                    End If
                Case "CT2"
                    If String.IsNullOrEmpty(txtN2CT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtN1CT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtT2CT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtT1CT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtC3CT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtC2CT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtC1CT2.Text.Trim()) Then
                        txtTotalCT2.Text = "-"
                    Else
                        txtTotalCT2.Text = CInt(txtN2CT2.Text.Trim()) + _
                            CInt(txtN1CT2.Text.Trim()) + _
                            CInt(txtT2CT2.Text.Trim()) + _
                            CInt(txtT1CT2.Text.Trim()) + _
                            CInt(txtC3CT2.Text.Trim()) + _
                            CInt(txtC2CT2.Text.Trim()) + _
                            CInt(txtC1CT2.Text.Trim())
                    End If
                Case "CV"
                    If String.IsNullOrEmpty(txtN2CV.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtN1CV.Text.Trim()) Then
                        txtTotalCV.Text = "-"
                    Else
                        txtTotalCV.Text = CInt(txtN2CV.Text.Trim()) + _
                            CInt(txtN1CV.Text.Trim())
                    End If
                Case "CR"
                    ' In the CR, MT3 and T4 checks, a disabled box stands in as "0". That value is
                    ' never empty, so only an enabled blank box produces "-". IIf evaluates both
                    ' branches, so Text.Trim() is still read for disabled boxes.
                    If String.IsNullOrEmpty(IIf(txtN2CR.Enabled, txtN2CR.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtN1CR.Enabled, txtN1CR.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtT2CR.Enabled, txtT2CR.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtT1CR.Enabled, txtT1CR.Text.Trim(), "0")) Then
                        txtTotalCR.Text = "-"
                    Else
                        ' Disabled boxes add 0. For example, N2 enabled with "4", N1 disabled, T2
                        ' enabled with "3" and T1 disabled give 4 + 0 + 3 + 0, which shows "7".
                        txtTotalCR.Text = CInt(IIf(txtN2CR.Enabled, txtN2CR.Text.Trim(), 0)) + _
                            CInt(IIf(txtN1CR.Enabled, txtN1CR.Text.Trim(), 0)) + _
                            CInt(IIf(txtT2CR.Enabled, txtT2CR.Text.Trim(), 0)) + _
                            CInt(IIf(txtT1CR.Enabled, txtT1CR.Text.Trim(), 0))
                    End If
                Case "MT3"
                    If String.IsNullOrEmpty(IIf(txtN2MT3.Enabled, txtN2MT3.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtN1MT3.Enabled, txtN1MT3.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtT2MT3.Enabled, txtT2MT3.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtT1MT3.Enabled, txtT1MT3.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtC3MT3.Enabled, txtC3MT3.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtC2MT3.Enabled, txtC2MT3.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtC1MT3.Enabled, txtC1MT3.Text.Trim(), "0")) Then
                        txtTotalMT3.Text = "-"
                    Else
                        txtTotalMT3.Text = CInt(IIf(txtN2MT3.Enabled, txtN2MT3.Text.Trim(), 0)) + _
                            CInt(IIf(txtN1MT3.Enabled, txtN1MT3.Text.Trim(), 0)) + _
                            CInt(IIf(txtT2MT3.Enabled, txtT2MT3.Text.Trim(), 0)) + _
                            CInt(IIf(txtT1MT3.Enabled, txtT1MT3.Text.Trim(), 0)) + _
                            CInt(IIf(txtC3MT3.Enabled, txtC3MT3.Text.Trim(), 0)) + _
                            CInt(IIf(txtC2MT3.Enabled, txtC2MT3.Text.Trim(), 0)) + _
                            CInt(IIf(txtC1MT3.Enabled, txtC1MT3.Text.Trim(), 0))
                    End If
                ' T4 has only the C3, C2 and C1 boxes.
                Case "T4"
                    If String.IsNullOrEmpty(IIf(txtC3T4.Enabled, txtC3T4.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtC2T4.Enabled, txtC2T4.Text.Trim(), "0")) Or _
                            String.IsNullOrEmpty(IIf(txtC1T4.Enabled, txtC1T4.Text.Trim(), "0")) Then
                        txtTotalT4.Text = "-"
                    Else
                        txtTotalT4.Text = CInt(IIf(txtC3T4.Enabled, txtC3T4.Text.Trim(), 0)) + _
                            CInt(IIf(txtC2T4.Enabled, txtC2T4.Text.Trim(), 0)) + _
                            CInt(IIf(txtC1T4.Enabled, txtC1T4.Text.Trim(), 0))
                    End If
                ' A "-" in any of the seven total boxes fails IsNumeric, so the grand total also
                ' shows "-" instead of a partial sum.
                Case "CCT"
                    If String.IsNullOrEmpty(txtTotalN2.Text) Or Not IsNumeric(txtTotalN2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtTotalN1.Text) Or Not IsNumeric(txtTotalN1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtTotalT2.Text) Or Not IsNumeric(txtTotalT2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtTotalT1.Text) Or Not IsNumeric(txtTotalT1.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtTotalC3.Text) Or Not IsNumeric(txtTotalC3.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtTotalC2.Text) Or Not IsNumeric(txtTotalC2.Text.Trim()) Or _
                            String.IsNullOrEmpty(txtTotalC1.Text) Or Not IsNumeric(txtTotalC1.Text.Trim()) Then
                        txtTotalCCT.Text = "-"
                    Else
                        ' For example, totals of 10, 5, 0, 3, 2, 1 and 4 give "25".
                        txtTotalCCT.Text = CInt(txtTotalN2.Text.Trim()) + _
                            CInt(txtTotalN1.Text.Trim()) + _
                            CInt(txtTotalT2.Text.Trim()) + _
                            CInt(txtTotalT1.Text.Trim()) + _
                            CInt(txtTotalC3.Text.Trim()) + _
                            CInt(txtTotalC2.Text.Trim()) + _
                            CInt(txtTotalC1.Text.Trim())
                    End If
            End Select
            ' These three checks run after every error-free call, whatever column was named. So a
            ' CR, MT3 or T4 column with all its boxes disabled shows "0" even when this call
            ' recomputed a different column. The Integer 0 becomes the text "0".
            If Not txtN2CR.Enabled _
                And Not txtN1CR.Enabled _
                And Not txtT2CR.Enabled _
                And Not txtT1CR.Enabled Then
                txtTotalCR.Text = 0
            End If
            ' All seven MT3 boxes must be disabled. A single enabled box leaves the value computed
            ' above in place.
            If Not txtN2MT3.Enabled _
                And Not txtN1MT3.Enabled _
                And Not txtT2MT3.Enabled _
                And Not txtT1MT3.Enabled _
                And Not txtC3MT3.Enabled _
                And Not txtC2MT3.Enabled _
                And Not txtC1MT3.Enabled Then
                txtTotalMT3.Text = 0
            End If
            If Not txtC3T4.Enabled _
                And Not txtC2T4.Enabled _
                And Not txtC1T4.Enabled Then
                txtTotalT4.Text = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets bEditado to True when a compared box's integer differs from its dto field. Each block
    ''' runs only while bEditado is False, so a True value held on entry is kept and every
    ''' comparison is skipped. Every box that is reached must hold text CInt can convert, because
    ''' empty or non-numeric text throws InvalidCastException.
    ''' </summary>
    Private Sub VerificarEdicion()

        ' The DT1, CM, CT2 and CV boxes are compared without checking Enabled, so they must always
        ' hold numbers when this runs.
        If Not bEditado Then
            'Validar Edición 
            bEditado = IIf(CInt(txtN2DT1.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_Des, True, False)
        End If

        If Not bEditado Then
            bEditado = IIf(CInt(txtN2CM.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_ColMat, True, False)
        End If

        If Not bEditado Then
            bEditado = IIf(CInt(txtN2CT2.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_Com, True, False)
        End If

        If Not bEditado Then
            bEditado = IIf(CInt(txtN2CV.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_ColVes, True, False)
        End If

        If Not bEditado Then

            ' A CR box is compared only when enabled. Which dto field it is compared with depends
            ' on the codes in listHorariosValidos.
            If txtN2CR.Enabled Then
                ' The code 70 selects iRacNorm2_ColRef1 and 72 selects iRacNorm2_ColRef2. When
                ' both are present, the second assignment replaces the first result. When neither
                ' is present, nothing is compared.
                If listHorariosValidos.Contains(70) Then
                    bEditado = IIf(CInt(txtN2CR.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_ColRef1, True, False)

                End If
                If listHorariosValidos.Contains(72) Then
                    bEditado = IIf(CInt(txtN2CR.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_ColRef2, True, False)

                End If
            End If
        End If

        If Not bEditado Then

            ' MT3 boxes count only when enabled, matching how ActualizarTotalVertical treats a
            ' disabled box as 0.
            If txtN2MT3.Enabled Then
                bEditado = IIf(CInt(txtN2MT3.Text) <> dtoConteosConcentradoRaciones.iRacNorm2_Mer, True, False)

            End If

        End If

        ' The N1 row follows the N2 order: DT1, CM, CT2, CV, then the conditional CR and MT3
        ' boxes.
        If Not bEditado Then
            bEditado = IIf(CInt(txtN1DT1.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_Des, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtN1CM.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_ColMat, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtN1CT2.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_Com, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtN1CV.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_ColVes, True, False)
        End If
        If Not bEditado Then
            If txtN1CR.Enabled Then
                ' For N1, the code 61 picks the ColRef1 field and 63 picks the ColRef2 field, with
                ' the same overwrite rule as in the N2 row.
                If listHorariosValidos.Contains(61) Then
                    bEditado = IIf(CInt(txtN1CR.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_ColRef1, True, False)


                End If
                If listHorariosValidos.Contains(63) Then
                    bEditado = IIf(CInt(txtN1CR.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_ColRef2, True, False)


                End If

            End If
        End If


        If Not bEditado Then
            If txtN1MT3.Enabled Then
                bEditado = IIf(CInt(txtN1MT3.Text) <> dtoConteosConcentradoRaciones.iRacNorm1_Mer, True, False)

            End If

        End If

        ' The T2 and T1 rows compare only the DT1, CT2, CR and MT3 boxes. They have no CM or CV
        ' comparison, matching the boxes summed for those columns.
        If Not bEditado Then
            bEditado = IIf(CInt(txtT2DT1.Text) <> dtoConteosConcentradoRaciones.iRacTran2_Des, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtT2CT2.Text) <> dtoConteosConcentradoRaciones.iRacTran2_Com, True, False)
        End If

        If Not bEditado Then
            If txtT2CR.Enabled Then

                ' For T2, the code 44 picks the ColRef1 field and 47 picks the ColRef2 field.
                If listHorariosValidos.Contains(44) Then
                    bEditado = IIf(CInt(txtT2CR.Text) <> dtoConteosConcentradoRaciones.iRacTran2_ColRef1, True, False)

                End If
                If listHorariosValidos.Contains(47) Then
                    bEditado = IIf(CInt(txtT2CR.Text) <> dtoConteosConcentradoRaciones.iRacTran2_ColRef2, True, False)

                End If
            End If
        End If


        If Not bEditado Then

            If txtT2MT3.Enabled Then
                bEditado = IIf(CInt(txtT2MT3.Text) <> dtoConteosConcentradoRaciones.iRacTran2_Mer, True, False)


            End If

        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtT1DT1.Text) <> dtoConteosConcentradoRaciones.iRacTran1_Des, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtT1CT2.Text) <> dtoConteosConcentradoRaciones.iRacTran1_Com, True, False)
        End If

        If Not bEditado Then
            If txtT1CR.Enabled Then
                ' For T1, the code 53 picks the ColRef1 field and 56 picks the ColRef2 field.
                If listHorariosValidos.Contains(53) Then
                    bEditado = IIf(CInt(txtT1CR.Text) <> dtoConteosConcentradoRaciones.iRacTran1_ColRef1, True, False)
                End If
                If listHorariosValidos.Contains(56) Then
                    bEditado = IIf(CInt(txtT1CR.Text) <> dtoConteosConcentradoRaciones.iRacTran1_ColRef2, True, False)
                End If
            End If
        End If


        If Not bEditado Then
            If txtT1MT3.Enabled Then
                bEditado = IIf(CInt(txtT1MT3.Text) <> dtoConteosConcentradoRaciones.iRacTran1_Mer, True, False)
            End If

        End If

        ' The C3, C2 and C1 rows compare DT1, CT2, MT3 and T4 and have no CR comparison. This
        ' matches the CR total, which sums only the N2, N1, T2 and T1 boxes.
        If Not bEditado Then
            bEditado = IIf(CInt(txtC3DT1.Text) <> dtoConteosConcentradoRaciones.iRacComp3_Des, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtC3CT2.Text) <> dtoConteosConcentradoRaciones.iRacComp3_Com, True, False)
        End If

        If Not bEditado Then
            If txtC3MT3.Enabled Then
                bEditado = IIf(CInt(txtC3MT3.Text) <> dtoConteosConcentradoRaciones.iRacComp3_Mer, True, False)
            End If
        End If
        ' T4 boxes are compared only when enabled, against the Tom4 fields.
        If Not bEditado Then
            If txtC3T4.Enabled Then
                bEditado = IIf(CInt(txtC3T4.Text) <> dtoConteosConcentradoRaciones.iRacComp3_Tom4, True, False)
            End If
        End If

        If Not bEditado Then
            bEditado = IIf(CInt(txtC2DT1.Text) <> dtoConteosConcentradoRaciones.iRacComp2_Des, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtC2CT2.Text) <> dtoConteosConcentradoRaciones.iRacComp2_Com, True, False)
        End If

        If Not bEditado Then
            If txtC2MT3.Enabled Then
                bEditado = IIf(CInt(txtC2MT3.Text) <> dtoConteosConcentradoRaciones.iRacComp2_Mer, True, False)
            End If

        End If
        If Not bEditado Then
            If txtC2T4.Enabled Then
                bEditado = IIf(CInt(txtC2T4.Text) <> dtoConteosConcentradoRaciones.iRacComp2_Tom4, True, False)
            End If

        End If

        If Not bEditado Then
            bEditado = IIf(CInt(txtC1DT1.Text) <> dtoConteosConcentradoRaciones.iRacComp1_Des, True, False)
        End If
        If Not bEditado Then
            bEditado = IIf(CInt(txtC1CT2.Text) <> dtoConteosConcentradoRaciones.iRacComp1_Com, True, False)
        End If

        If Not bEditado Then
            If txtC1MT3.Enabled Then
                bEditado = IIf(CInt(txtC1MT3.Text) <> dtoConteosConcentradoRaciones.iRacComp1_Tom3, True, False)
            End If
        End If
        ' After this last check, bEditado is True if any reached box differed from its dto field.
        If Not bEditado Then
            If txtC1T4.Enabled Then
                bEditado = IIf(CInt(txtC1T4.Text) <> dtoConteosConcentradoRaciones.iRacComp1_Tom4, True, False)
            End If
        End If


    End Sub
    
End Class
