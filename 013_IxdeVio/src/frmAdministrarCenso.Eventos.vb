' Loads ration counts from dtoConteosConcentradoRaciones into a grid of text boxes and keeps row
' and column totals in step as the cells change. The grid has seven rows (N2, N1, T2, T1, C3, C2,
' C1), and each cell box is named row plus column (for example txtN2CM). Some cells are filled and
' enabled only when listHorariosValidos holds a matching code. Each cell's TextChanged handler
' either puts "-" in its row total or calls ActualizarTotalHorizontal for the row and
' ActualizarTotalVertical for the column. Each row-total box's own TextChanged handler then
' refreshes or blanks the grand total txtTotalCCT, so a single edit passes through cell, row total
' and grand total in turn.
Partial Public Class frmAdministrarCenso
    Inherits AbstractForm

    ''' <summary>
    ''' Fills the grid once, when the form loads. Each assignment to a Text property that changes
    ''' the text fires that box's TextChanged handler below, so the totals are worked out during
    ''' this method, one cell at a time, in the order the cells are filled. This relies on
    ''' dtoConteosConcentradoRaciones and listHorariosValidos being set before the form loads.
    ''' </summary>
    Private Sub frmAdministrarCenso_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The DT1, CM, CT2 and CV cells of row N2 are filled with no code check.
        txtN2DT1.Text = dtoConteosConcentradoRaciones.iRacNorm2_Des
        txtN2CM.Text = dtoConteosConcentradoRaciones.iRacNorm2_ColMat
        txtN2CT2.Text = dtoConteosConcentradoRaciones.iRacNorm2_Com
        txtN2CV.Text = dtoConteosConcentradoRaciones.iRacNorm2_ColVes

        ' Codes 70 and 72 both write to the same box, txtN2CR. If the list holds both codes, the
        ' block for 72 runs second and its ColRef2 value overwrites ColRef1. If the list holds
        ' neither code, this method leaves the box's Enabled, BackColor and Text unchanged.
        If listHorariosValidos.Contains(70) Then
            txtN2CR.BackColor = Color.White
            txtN2CR.Enabled = True
            txtN2CR.Text = dtoConteosConcentradoRaciones.iRacNorm2_ColRef1
        End If

        If listHorariosValidos.Contains(72) Then
            txtN2CR.BackColor = Color.White
            txtN2CR.Enabled = True
            txtN2CR.Text = dtoConteosConcentradoRaciones.iRacNorm2_ColRef2
        End If

        ' Code 71 is the only code that controls the N2 MT3 cell.
        If listHorariosValidos.Contains(71) Then
            txtN2MT3.BackColor = Color.White
            txtN2MT3.Enabled = True
            txtN2MT3.Text = dtoConteosConcentradoRaciones.iRacNorm2_Mer
        End If


        ' Row N1 follows the same pattern as N2: four unconditional cells, then CR controlled by
        ' codes 61 and 63 and MT3 controlled by code 62.
        txtN1DT1.Text = dtoConteosConcentradoRaciones.iRacNorm1_Des
        txtN1CM.Text = dtoConteosConcentradoRaciones.iRacNorm1_ColMat
        txtN1CT2.Text = dtoConteosConcentradoRaciones.iRacNorm1_Com
        txtN1CV.Text = dtoConteosConcentradoRaciones.iRacNorm1_ColVes

        If listHorariosValidos.Contains(61) Then
            txtN1CR.BackColor = Color.White
            txtN1CR.Enabled = True
            txtN1CR.Text = dtoConteosConcentradoRaciones.iRacNorm1_ColRef1
        End If

        ' Code 63 is checked after 61, so when both codes are present txtN1CR ends up with
        ' ColRef2.
        If listHorariosValidos.Contains(63) Then
            txtN1CR.BackColor = Color.White
            txtN1CR.Enabled = True
            txtN1CR.Text = dtoConteosConcentradoRaciones.iRacNorm1_ColRef2
        End If

        If listHorariosValidos.Contains(62) Then
            txtN1MT3.BackColor = Color.White
            txtN1MT3.Enabled = True
            txtN1MT3.Text = dtoConteosConcentradoRaciones.iRacNorm1_Mer
        End If


        ' Rows T2 and T1 have no CM or CV cells; only DT1 and CT2 are filled without a check.
        txtT2DT1.Text = dtoConteosConcentradoRaciones.iRacTran2_Des
        txtT2CT2.Text = dtoConteosConcentradoRaciones.iRacTran2_Com

        If listHorariosValidos.Contains(53) Then
            txtT2CR.BackColor = Color.White
            txtT2CR.Enabled = True
            txtT2CR.Text = dtoConteosConcentradoRaciones.iRacTran2_ColRef1
        End If

        ' When codes 53 and 56 are both present, the later block wins and the box shows ColRef2.
        If listHorariosValidos.Contains(56) Then
            txtT2CR.BackColor = Color.White
            txtT2CR.Enabled = True
            txtT2CR.Text = dtoConteosConcentradoRaciones.iRacTran2_ColRef2
        End If

        ' Either code 54 or code 55 enables the MT3 cell. Non-short-circuit Or checks both codes,
        ' which here only costs a second lookup.
        If listHorariosValidos.Contains(54) Or listHorariosValidos.Contains(55) Then
            txtT2MT3.BackColor = Color.White
            txtT2MT3.Enabled = True
            txtT2MT3.Text = dtoConteosConcentradoRaciones.iRacTran2_Mer
        End If


        ' Row T1 repeats the T2 layout with codes 44 and 47 for CR and codes 45 or 46 for MT3.
        txtT1DT1.Text = dtoConteosConcentradoRaciones.iRacTran1_Des
        txtT1CT2.Text = dtoConteosConcentradoRaciones.iRacTran1_Com

        If listHorariosValidos.Contains(44) Then
            txtT1CR.BackColor = Color.White
            txtT1CR.Enabled = True
            txtT1CR.Text = dtoConteosConcentradoRaciones.iRacTran1_ColRef1
        End If

        If listHorariosValidos.Contains(47) Then
            txtT1CR.BackColor = Color.White
            txtT1CR.Enabled = True
            txtT1CR.Text = dtoConteosConcentradoRaciones.iRacTran1_ColRef2
        End If

        ' A list holding only 46, for example, still enables txtT1MT3 and loads iRacTran1_Mer.
        If listHorariosValidos.Contains(45) Or listHorariosValidos.Contains(46) Then
            txtT1MT3.BackColor = Color.White
            txtT1MT3.Enabled = True
            txtT1MT3.Text = dtoConteosConcentradoRaciones.iRacTran1_Mer
        End If


        ' Rows C3, C2 and C1 have no CR cell. Instead they have an MT3 cell and a fourth cell, T4,
        ' each controlled by its own codes.
        txtC3DT1.Text = dtoConteosConcentradoRaciones.iRacComp3_Des
        txtC3CT2.Text = dtoConteosConcentradoRaciones.iRacComp3_Com

        ' Either code 36 or code 37 enables the C3 MT3 cell.
        If listHorariosValidos.Contains(36) Or listHorariosValidos.Contains(37) Then
            txtC3MT3.BackColor = Color.White
            txtC3MT3.Enabled = True
            txtC3MT3.Text = dtoConteosConcentradoRaciones.iRacComp3_Mer
        End If

        ' Code 38 alone controls the C3 T4 cell.
        If listHorariosValidos.Contains(38) Then
            txtC3T4.BackColor = Color.White
            txtC3T4.Enabled = True
            txtC3T4.Text = dtoConteosConcentradoRaciones.iRacComp3_Tom4
        End If


        ' In row C1 the MT3 cell needs only code 19 and is filled from iRacComp1_Tom3, unlike the
        ' _Mer fields used for MT3 in rows C3 and C2.
        txtC1DT1.Text = dtoConteosConcentradoRaciones.iRacComp1_Des
        txtC1CT2.Text = dtoConteosConcentradoRaciones.iRacComp1_Com

        If listHorariosValidos.Contains(19) Then
            txtC1MT3.BackColor = Color.White
            txtC1MT3.Enabled = True
            txtC1MT3.Text = dtoConteosConcentradoRaciones.iRacComp1_Tom3
        End If

        ' Code 20 controls the C1 T4 cell.
        If listHorariosValidos.Contains(20) Then
            txtC1T4.BackColor = Color.White
            txtC1T4.Enabled = True
            txtC1T4.Text = dtoConteosConcentradoRaciones.iRacComp1_Tom4
        End If


        ' Row C2 uses codes 27 or 28 for MT3 and code 29 for T4, the same shape as C3.
        txtC2DT1.Text = dtoConteosConcentradoRaciones.iRacComp2_Des
        txtC2CT2.Text = dtoConteosConcentradoRaciones.iRacComp2_Com

        If listHorariosValidos.Contains(27) Or listHorariosValidos.Contains(28) Then
            txtC2MT3.BackColor = Color.White
            txtC2MT3.Enabled = True
            txtC2MT3.Text = dtoConteosConcentradoRaciones.iRacComp2_Mer
        End If

        ' This is the last cell filled during load. Its TextChanged handler brings column T4 and
        ' row C2 up to date.
        If listHorariosValidos.Contains(29) Then
            txtC2T4.BackColor = Color.White
            txtC2T4.Enabled = True
            txtC2T4.Text = dtoConteosConcentradoRaciones.iRacComp2_Tom4
        End If
    End Sub


    'Validaciones - 19-09-2013


    Private Sub txtN2DT1_TextChanged(sender As Object, e As EventArgs) Handles txtN2DT1.TextChanged
        ' Validation for a cell: text that is empty, only spaces or not numeric puts "-" in the
        ' row total, and no total is recalculated. For example, "abc" or "   " gives "-", while "
        ' 12 " or "1.5" passes. Or is not short-circuit, but IsNumeric returns False for an empty
        ' string anyway, so the result is the same. On invalid input the column total is not
        ' touched and keeps its last value.
        If String.IsNullOrEmpty(txtN2DT1.Text.Trim) Or (Not IsNumeric(txtN2DT1.Text.Trim)) Then
            txtTotalN2.Text = "-"
        Else
            ' The row total is refreshed before the column total. Each call gets only a row or
            ' column key, so the recalculation reads the current box values itself, not the text
            ' passed in here.
            ActualizarTotalHorizontal("N2")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    ''' <summary>
    ''' Every N2 cell handler has the same shape and differs only in the column key passed to
    ''' ActualizarTotalVertical.
    ''' </summary>
    Private Sub txtN2CM_TextChanged(sender As Object, e As EventArgs) Handles txtN2CM.TextChanged
        If String.IsNullOrEmpty(txtN2CM.Text.Trim) Or (Not IsNumeric(txtN2CM.Text.Trim)) Then
            txtTotalN2.Text = "-"
        Else
            ActualizarTotalHorizontal("N2")
            ActualizarTotalVertical("CM")
        End If
    End Sub
    Private Sub txtN2CT2_TextChanged(sender As Object, e As EventArgs) Handles txtN2CT2.TextChanged
        If String.IsNullOrEmpty(txtN2CT2.Text.Trim) Or (Not IsNumeric(txtN2CT2.Text.Trim)) Then
            txtTotalN2.Text = "-"
        Else
            ActualizarTotalHorizontal("N2")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtN2CV_TextChanged(sender As Object, e As EventArgs) Handles txtN2CV.TextChanged
        If String.IsNullOrEmpty(txtN2CV.Text.Trim) Or (Not IsNumeric(txtN2CV.Text.Trim)) Then
            txtTotalN2.Text = "-"
        Else
            ActualizarTotalHorizontal("N2")
            ActualizarTotalVertical("CV")
        End If
    End Sub
    ''' <summary>
    ''' This handler runs whether txtN2CR was filled from ColRef1 or ColRef2. During load with both
    ''' codes 70 and 72 present it can fire twice, once for each value.
    ''' </summary>
    Private Sub txtN2CR_TextChanged(sender As Object, e As EventArgs) Handles txtN2CR.TextChanged
        If String.IsNullOrEmpty(txtN2CR.Text.Trim) Or (Not IsNumeric(txtN2CR.Text.Trim)) Then
            txtTotalN2.Text = "-"
        Else
            ActualizarTotalHorizontal("N2")
            ActualizarTotalVertical("CR")
        End If
    End Sub
    Private Sub txtN2MT3_TextChanged(sender As Object, e As EventArgs) Handles txtN2MT3.TextChanged
        If String.IsNullOrEmpty(txtN2MT3.Text.Trim) Or (Not IsNumeric(txtN2MT3.Text.Trim)) Then
            txtTotalN2.Text = "-"
        Else
            ActualizarTotalHorizontal("N2")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    ''' <summary>
    ''' The N1 handlers mirror the N2 ones but write "-" to txtTotalN1 and pass the row key "N1".
    ''' </summary>
    Private Sub txtN1DT1_TextChanged(sender As Object, e As EventArgs) Handles txtN1DT1.TextChanged
        If String.IsNullOrEmpty(txtN1DT1.Text.Trim) Or (Not IsNumeric(txtN1DT1.Text.Trim)) Then
            txtTotalN1.Text = "-"
        Else
            ActualizarTotalHorizontal("N1")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    Private Sub txtN1CM_TextChanged(sender As Object, e As EventArgs) Handles txtN1CM.TextChanged
        If String.IsNullOrEmpty(txtN1CM.Text.Trim) Or (Not IsNumeric(txtN1CM.Text.Trim)) Then
            txtTotalN1.Text = "-"
        Else
            ActualizarTotalHorizontal("N1")
            ActualizarTotalVertical("CM")
        End If
    End Sub
    Private Sub txtN1CT2_TextChanged(sender As Object, e As EventArgs) Handles txtN1CT2.TextChanged
        If String.IsNullOrEmpty(txtN1CT2.Text.Trim) Or (Not IsNumeric(txtN1CT2.Text.Trim)) Then
            txtTotalN1.Text = "-"
        Else
            ActualizarTotalHorizontal("N1")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtN1CV_TextChanged(sender As Object, e As EventArgs) Handles txtN1CV.TextChanged
        If String.IsNullOrEmpty(txtN1CV.Text.Trim) Or (Not IsNumeric(txtN1CV.Text.Trim)) Then
            txtTotalN1.Text = "-"
        Else
            ActualizarTotalHorizontal("N1")
            ActualizarTotalVertical("CV")
        End If
    End Sub
    Private Sub txtN1CR_TextChanged(sender As Object, e As EventArgs) Handles txtN1CR.TextChanged
        If String.IsNullOrEmpty(txtN1CR.Text.Trim) Or (Not IsNumeric(txtN1CR.Text.Trim)) Then
            txtTotalN1.Text = "-"
        Else
            ActualizarTotalHorizontal("N1")
            ActualizarTotalVertical("CR")
        End If
    End Sub
    Private Sub txtN1MT3_TextChanged(sender As Object, e As EventArgs) Handles txtN1MT3.TextChanged
        If String.IsNullOrEmpty(txtN1MT3.Text.Trim) Or (Not IsNumeric(txtN1MT3.Text.Trim)) Then
            txtTotalN1.Text = "-"
        Else
            ActualizarTotalHorizontal("N1")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    ''' <summary>
    ''' Row T2 has handlers for its DT1, CT2, CR and MT3 cells only, matching the four boxes the
    ''' load routine fills for that row.
    ''' </summary>
    Private Sub txtT2DT1_TextChanged(sender As Object, e As EventArgs) Handles txtT2DT1.TextChanged
        If String.IsNullOrEmpty(txtT2DT1.Text.Trim) Or (Not IsNumeric(txtT2DT1.Text.Trim)) Then
            txtTotalT2.Text = "-"
        Else
            ActualizarTotalHorizontal("T2")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    Private Sub txtT2CT2_TextChanged(sender As Object, e As EventArgs) Handles txtT2CT2.TextChanged
        If String.IsNullOrEmpty(txtT2CT2.Text.Trim) Or (Not IsNumeric(txtT2CT2.Text.Trim)) Then
            txtTotalT2.Text = "-"
        Else
            ActualizarTotalHorizontal("T2")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtT2CR_TextChanged(sender As Object, e As EventArgs) Handles txtT2CR.TextChanged
        If String.IsNullOrEmpty(txtT2CR.Text.Trim) Or (Not IsNumeric(txtT2CR.Text.Trim)) Then
            txtTotalT2.Text = "-"
        Else
            ActualizarTotalHorizontal("T2")
            ActualizarTotalVertical("CR")
        End If
    End Sub
    Private Sub txtT2MT3_TextChanged(sender As Object, e As EventArgs) Handles txtT2MT3.TextChanged
        If String.IsNullOrEmpty(txtT2MT3.Text.Trim) Or (Not IsNumeric(txtT2MT3.Text.Trim)) Then
            txtTotalT2.Text = "-"
        Else
            ActualizarTotalHorizontal("T2")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    ''' <summary>
    ''' The T1 handlers follow the same pattern with the row key "T1" and txtTotalT1.
    ''' </summary>
    Private Sub txtT1DT1_TextChanged(sender As Object, e As EventArgs) Handles txtT1DT1.TextChanged
        If String.IsNullOrEmpty(txtT1DT1.Text.Trim) Or (Not IsNumeric(txtT1DT1.Text.Trim)) Then
            txtTotalT1.Text = "-"
        Else
            ActualizarTotalHorizontal("T1")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    Private Sub txtT1CT2_TextChanged(sender As Object, e As EventArgs) Handles txtT1CT2.TextChanged
        If String.IsNullOrEmpty(txtT1CT2.Text.Trim) Or (Not IsNumeric(txtT1CT2.Text.Trim)) Then
            txtTotalT1.Text = "-"
        Else
            ActualizarTotalHorizontal("T1")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtT1CR_TextChanged(sender As Object, e As EventArgs) Handles txtT1CR.TextChanged
        If String.IsNullOrEmpty(txtT1CR.Text.Trim) Or (Not IsNumeric(txtT1CR.Text.Trim)) Then
            txtTotalT1.Text = "-"
        Else
            ActualizarTotalHorizontal("T1")
            ActualizarTotalVertical("CR")
        End If
    End Sub
    Private Sub txtT1MT3_TextChanged(sender As Object, e As EventArgs) Handles txtT1MT3.TextChanged
        If String.IsNullOrEmpty(txtT1MT3.Text.Trim) Or (Not IsNumeric(txtT1MT3.Text.Trim)) Then
            txtTotalT1.Text = "-"
        Else
            ActualizarTotalHorizontal("T1")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    ''' <summary>
    ''' The C3 handlers cover DT1, CT2, MT3 and T4. The T4 column key is used only by the C rows.
    ''' </summary>
    Private Sub txtC3DT1_TextChanged(sender As Object, e As EventArgs) Handles txtC3DT1.TextChanged
        If String.IsNullOrEmpty(txtC3DT1.Text.Trim) Or (Not IsNumeric(txtC3DT1.Text.Trim)) Then
            txtTotalC3.Text = "-"
        Else
            ActualizarTotalHorizontal("C3")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    Private Sub txtC3CT2_TextChanged(sender As Object, e As EventArgs) Handles txtC3CT2.TextChanged
        If String.IsNullOrEmpty(txtC3CT2.Text.Trim) Or (Not IsNumeric(txtC3CT2.Text.Trim)) Then
            txtTotalC3.Text = "-"
        Else
            ActualizarTotalHorizontal("C3")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtC3MT3_TextChanged(sender As Object, e As EventArgs) Handles txtC3MT3.TextChanged
        If String.IsNullOrEmpty(txtC3MT3.Text.Trim) Or (Not IsNumeric(txtC3MT3.Text.Trim)) Then
            txtTotalC3.Text = "-"
        Else
            ActualizarTotalHorizontal("C3")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    Private Sub txtC3T4_TextChanged(sender As Object, e As EventArgs) Handles txtC3T4.TextChanged
        If String.IsNullOrEmpty(txtC3T4.Text.Trim) Or (Not IsNumeric(txtC3T4.Text.Trim)) Then
            txtTotalC3.Text = "-"
        Else
            ActualizarTotalHorizontal("C3")
            ActualizarTotalVertical("T4")
        End If
    End Sub
    ''' <summary>
    ''' The C2 handlers come before the C1 handlers here. Order does not matter, because each
    ''' handler runs only when its own box changes.
    ''' </summary>
    Private Sub txtC2DT1_TextChanged(sender As Object, e As EventArgs) Handles txtC2DT1.TextChanged
        If String.IsNullOrEmpty(txtC2DT1.Text.Trim) Or (Not IsNumeric(txtC2DT1.Text.Trim)) Then
            txtTotalC2.Text = "-"
        Else
            ActualizarTotalHorizontal("C2")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    Private Sub txtC2CT2_TextChanged(sender As Object, e As EventArgs) Handles txtC2CT2.TextChanged
        If String.IsNullOrEmpty(txtC2CT2.Text.Trim) Or (Not IsNumeric(txtC2CT2.Text.Trim)) Then
            txtTotalC2.Text = "-"
        Else
            ActualizarTotalHorizontal("C2")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtC2MT3_TextChanged(sender As Object, e As EventArgs) Handles txtC2MT3.TextChanged
        If String.IsNullOrEmpty(txtC2MT3.Text.Trim) Or (Not IsNumeric(txtC2MT3.Text.Trim)) Then
            txtTotalC2.Text = "-"
        Else
            ActualizarTotalHorizontal("C2")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    Private Sub txtC2T4_TextChanged(sender As Object, e As EventArgs) Handles txtC2T4.TextChanged
        If String.IsNullOrEmpty(txtC2T4.Text.Trim) Or (Not IsNumeric(txtC2T4.Text.Trim)) Then
            txtTotalC2.Text = "-"
        Else
            ActualizarTotalHorizontal("C2")
            ActualizarTotalVertical("T4")
        End If
    End Sub
    ''' <summary>
    ''' Row C1's handlers pass "C1" and write "-" to txtTotalC1 on invalid input.
    ''' </summary>
    Private Sub txtC1DT1_TextChanged(sender As Object, e As EventArgs) Handles txtC1DT1.TextChanged
        If String.IsNullOrEmpty(txtC1DT1.Text.Trim) Or (Not IsNumeric(txtC1DT1.Text.Trim)) Then
            txtTotalC1.Text = "-"
        Else
            ActualizarTotalHorizontal("C1")
            ActualizarTotalVertical("DT1")
        End If
    End Sub
    Private Sub txtC1CT2_TextChanged(sender As Object, e As EventArgs) Handles txtC1CT2.TextChanged
        If String.IsNullOrEmpty(txtC1CT2.Text.Trim) Or (Not IsNumeric(txtC1CT2.Text.Trim)) Then
            txtTotalC1.Text = "-"
        Else
            ActualizarTotalHorizontal("C1")
            ActualizarTotalVertical("CT2")
        End If
    End Sub
    Private Sub txtC1MT3_TextChanged(sender As Object, e As EventArgs) Handles txtC1MT3.TextChanged
        If String.IsNullOrEmpty(txtC1MT3.Text.Trim) Or (Not IsNumeric(txtC1MT3.Text.Trim)) Then
            txtTotalC1.Text = "-"
        Else
            ActualizarTotalHorizontal("C1")
            ActualizarTotalVertical("MT3")
        End If
    End Sub
    Private Sub txtC1T4_TextChanged(sender As Object, e As EventArgs) Handles txtC1T4.TextChanged
        If String.IsNullOrEmpty(txtC1T4.Text.Trim) Or (Not IsNumeric(txtC1T4.Text.Trim)) Then
            txtTotalC1.Text = "-"
        Else
            ActualizarTotalHorizontal("C1")
            ActualizarTotalVertical("T4")
        End If
    End Sub
    ''' <summary>
    ''' Second level of the cascade: a row-total box changing, including being set to "-" by a cell
    ''' handler above, lands here. For example, typing "x" in txtN2CM sets txtTotalN2 to "-", which
    ''' is not numeric, so this handler then sets txtTotalCCT to "-". A numeric row total instead
    ''' recalculates the CCT column through ActualizarTotalVertical.
    ''' </summary>
    Private Sub txtTotalN2_TextChanged(sender As Object, e As EventArgs) Handles txtTotalN2.TextChanged
        If String.IsNullOrEmpty(txtTotalN2.Text.Trim) Or (Not IsNumeric(txtTotalN2.Text.Trim)) Then
            ' A single invalid row total is enough to blank the grand total, even when every other
            ' row is valid.
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub
    Private Sub txtTotalN1_TextChanged(sender As Object, e As EventArgs) Handles txtTotalN1.TextChanged
        If String.IsNullOrEmpty(txtTotalN1.Text.Trim) Or (Not IsNumeric(txtTotalN1.Text.Trim)) Then
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub
    Private Sub txtTotalT2_TextChanged(sender As Object, e As EventArgs) Handles txtTotalT2.TextChanged
        If String.IsNullOrEmpty(txtTotalT2.Text.Trim) Or (Not IsNumeric(txtTotalT2.Text.Trim)) Then
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub
    Private Sub txtTotalT1_TextChanged(sender As Object, e As EventArgs) Handles txtTotalT1.TextChanged
        If String.IsNullOrEmpty(txtTotalT1.Text.Trim) Or (Not IsNumeric(txtTotalT1.Text.Trim)) Then
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub
    Private Sub txtTotalC3_TextChanged(sender As Object, e As EventArgs) Handles txtTotalC3.TextChanged
        If String.IsNullOrEmpty(txtTotalC3.Text.Trim) Or (Not IsNumeric(txtTotalC3.Text.Trim)) Then
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub
    Private Sub txtTotalC2_TextChanged(sender As Object, e As EventArgs) Handles txtTotalC2.TextChanged
        If String.IsNullOrEmpty(txtTotalC2.Text.Trim) Or (Not IsNumeric(txtTotalC2.Text.Trim)) Then
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub
    ''' <summary>
    ''' Row C1's total is the last of the seven row-total handlers, and all seven feed the same
    ''' grand-total box, txtTotalCCT.
    ''' </summary>
    Private Sub txtTotalC1_TextChanged(sender As Object, e As EventArgs) Handles txtTotalC1.TextChanged
        If String.IsNullOrEmpty(txtTotalC1.Text.Trim) Or (Not IsNumeric(txtTotalC1.Text.Trim)) Then
            txtTotalCCT.Text = "-"
        Else
            ActualizarTotalVertical("CCT")
        End If
    End Sub

End Class
