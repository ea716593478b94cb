' Recomputes the horizontal total of one row of the census grid, picked by a regime code, after
' first checking the form for validation errors. Each case checks that its row's required boxes
' are filled, treating disabled optional boxes as zero, then writes either their integer sum or
' "-" into that row's total box. With Option Compare Text, string comparisons here ignore case, so
' "n2" selects the same case as "N2".
Option Compare Text

Partial Public Class frmAdministrarCenso
    Inherits IxdeVio.AbstractForm

#Region "Declaraciones"

    ' Mensaje de error de validación de datos

#End Region

    Private Sub ActualizarTotalHorizontal(ByVal regimen As String)

        ' The result of tx.HayErrores(Me) is kept in the shared sError field, so other code in the
        ' class sees the latest error text after this call.
        sError = tx.HayErrores(Me)

        ' Totals are refreshed only when the error text is blank or whitespace. Otherwise every
        ' total box keeps its previous value.
        If sError.Trim = "" Then

            ' A code that matches none of the cases leaves all totals unchanged.
            Select Case regimen
                Case "N2"
                    ' A disabled optional box is replaced by "0", which always counts as filled.
                    ' So only enabled boxes can force the "-" result, and an empty disabled box
                    ' never blocks the total.
                    If String.IsNullOrEmpty(txtN2DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtN2CM.Text.Trim) _
                    Or String.IsNullOrEmpty(txtN2CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(txtN2CV.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtN2CR.Enabled, txtN2CR.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtN2MT3.Enabled, txtN2MT3.Text.Trim, "0")) Then

                        ' "-" marks a total that cannot yet be computed because some required box
                        ' is blank.
                        txtTotalN2.Text = "-"

                    Else

                        ' CInt throws on text it cannot convert, so this sum needs every enabled
                        ' box to hold a number. Example: DT1=3, CM=2, CT2=1, CV=0, CR enabled with
                        ' 4, MT3 disabled gives 3+2+1+0+4+0 = 10, shown as "10".
                        txtTotalN2.Text = (CInt(txtN2DT1.Text.Trim) _
                        + CInt(txtN2CM.Text.Trim) _
                        + CInt(txtN2CT2.Text.Trim) _
                        + CInt(txtN2CV.Text.Trim) _
                        + CInt(IIf(txtN2CR.Enabled, txtN2CR.Text.Trim, 0)) _
                        + CInt(IIf(txtN2MT3.Enabled, txtN2MT3.Text.Trim, 0)))
                    End If
                Case "N1"
                    If String.IsNullOrEmpty(txtN1DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtN1CM.Text.Trim) _
                    Or String.IsNullOrEmpty(txtN1CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(txtN1CV.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtN1CR.Enabled, txtN1CR.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtN1MT3.Enabled, txtN1MT3.Text.Trim, "0")) Then

                        txtTotalN1.Text = "-"

                    Else

                        txtTotalN1.Text = (CInt(txtN1DT1.Text.Trim) _
                        + CInt(txtN1CM.Text.Trim) _
                        + CInt(txtN1CT2.Text.Trim) _
                        + CInt(txtN1CV.Text.Trim) _
                        + CInt(IIf(txtN1CR.Enabled, txtN1CR.Text.Trim, 0)) _
                        + CInt(IIf(txtN1MT3.Enabled, txtN1MT3.Text.Trim, 0)))
                    End If
                ' The T rows have no CM or CV boxes, so only DT1 and CT2 are required, and CR and
                ' MT3 are optional.
                Case "T2"
                    If String.IsNullOrEmpty(txtT2DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtT2CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtT2CR.Enabled, txtT2CR.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtT2MT3.Enabled, txtT2MT3.Text.Trim, "0")) Then

                        txtTotalT2.Text = "-"

                    Else

                        ' Example: DT1=5, CT2=2, CR disabled, MT3 enabled with 1 gives 5+2+0+1 =
                        ' 8.
                        txtTotalT2.Text = ( _
                        CInt(txtT2DT1.Text.Trim) + _
                        CInt(txtT2CT2.Text.Trim) + _
                        CInt(IIf(txtT2CR.Enabled, txtT2CR.Text.Trim, 0)) + _
                        CInt(IIf(txtT2MT3.Enabled, txtT2MT3.Text.Trim, 0)))
                    End If
                Case "T1"
                    If String.IsNullOrEmpty(txtT1DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtT1CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtT1CR.Enabled, txtT1CR.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtT1MT3.Enabled, txtT1MT3.Text.Trim, "0")) Then

                        txtTotalT1.Text = "-"

                    Else

                        txtTotalT1.Text = (CInt(txtT1DT1.Text.Trim) _
                        + CInt(txtT1CT2.Text.Trim) _
                        + CInt(IIf(txtT1CR.Enabled, txtT1CR.Text.Trim, 0)) _
                        + CInt(IIf(txtT1MT3.Enabled, txtT1MT3.Text.Trim, 0)))
                    End If
                ' The C rows use MT3 and T4 as the optional boxes instead of CR. DT1 and CT2 are
                ' still required.
                Case "C3"
                    If String.IsNullOrEmpty(txtC3DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtC3CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtC3MT3.Enabled, txtC3MT3.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtC3T4.Enabled, txtC3T4.Text.Trim, "0")) Then

                        txtTotalC3.Text = "-"

                    Else

                        ' Example: DT1=4, CT2=0, MT3 enabled with 3, T4 disabled gives 4+0+3+0 =
                        ' 7. An empty enabled T4 would instead produce "-".
                        txtTotalC3.Text = (CInt(txtC3DT1.Text.Trim) _
                        + CInt(txtC3CT2.Text.Trim) _
                        + CInt(IIf(txtC3MT3.Enabled, txtC3MT3.Text.Trim, 0)) _
                        + CInt(IIf(txtC3T4.Enabled, txtC3T4.Text.Trim, 0)))
                    End If
                Case "C2"
                    If String.IsNullOrEmpty(txtC2DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtC2CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtC2MT3.Enabled, txtC2MT3.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtC2T4.Enabled, txtC2T4.Text.Trim, "0")) Then

                        txtTotalC2.Text = "-"

                    Else

                        txtTotalC2.Text = (CInt(txtC2DT1.Text.Trim) _
                        + CInt(txtC2CT2.Text.Trim) _
                        + CInt(IIf(txtC2MT3.Enabled, txtC2MT3.Text.Trim, 0)) _
                        + CInt(IIf(txtC2T4.Enabled, txtC2T4.Text.Trim, 0)))
                    End If
                Case "C1"
                    If String.IsNullOrEmpty(txtC1DT1.Text.Trim) _
                    Or String.IsNullOrEmpty(txtC1CT2.Text.Trim) _
                    Or String.IsNullOrEmpty(IIf(txtC1MT3.Enabled, txtC1MT3.Text.Trim, "0")) _
                    Or String.IsNullOrEmpty(IIf(txtC1T4.Enabled, txtC1T4.Text.Trim, "0")) Then

                        txtTotalC1.Text = "-"

                    Else

                        ' This sum uses the same rule as C3 and C2, applied to the C1 boxes, and
                        ' it is the last case.
                        txtTotalC1.Text = (CInt(txtC1DT1.Text.Trim) _
                        + CInt(txtC1CT2.Text.Trim) _
                        + CInt(IIf(txtC1MT3.Enabled, txtC1MT3.Text.Trim, 0)) _
                        + CInt(IIf(txtC1T4.Enabled, txtC1T4.Text.Trim, 0)))
                    End If
            End Select

        End If

    End Sub


End Class
