' Copies the current census counters into the detail lines of the most recent census record,
' matching each counter to a detail line by its feeding-schedule key. The method takes the last
' element of _conteosConcentradoCenso, reads its Lista_Pca_Censo_Detalle, and writes one
' ConteosCenso field into iAsistencias of the line whose iCveHorarioAlimentacion equals a fixed
' key. It returns that same list object and does not build a new one. _conteosConcentradoCenso
' must contain at least one record, and ConteosCenso must already hold the counts before the call.
Imports BELDETOR.Dto
Imports Newtonsoft.Json
Partial Public Class frmConcentradoRaciones
    Inherits AbstractForm

#Region "Censos Automaticos"

    ''' <summary>
    ''' Returns the detail list of the last census record with its attendance values overwritten.
    ''' Last() throws on an empty _conteosConcentradoCenso. Each lookup is a separate linear search
    ''' with a lambda, so the order of the assignments does not affect the result. It only matters
    ''' for how far the method gets before a lookup fails.
    ''' </summary>
    Private Function ObtenerListaCensoDetalleAutomatico() As List(Of Pca_Censo_DetalleDto)
        Dim dlist As List(Of Pca_Censo_DetalleDto) = _conteosConcentradoCenso.Last().Lista_Pca_Censo_Detalle

        ' A bare Single is used for keys that must exist. It throws InvalidOperationException when
        ' no line has the key or when more than one line has it. Assignments made before the
        ' failing key stay applied to the list, so a throw can leave the record partly updated.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 1).iAsistencias = ConteosCenso.iRacLact1_Tom1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 2).iAsistencias = ConteosCenso.iRacLact1_Tom2
        ' Keys guarded by Any are optional. When the list has no line with key 3, iRacLact1_Hid1
        ' is dropped and that line keeps nothing new. A duplicate key 3 passes Any and still makes
        ' Single throw. The guard scans the list once more before Single scans it again.
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 3) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 3).iAsistencias = ConteosCenso.iRacLact1_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 4).iAsistencias = ConteosCenso.iRacLact1_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 5) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 5).iAsistencias = ConteosCenso.iRacLact1_Tom4
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 6) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 6).iAsistencias = ConteosCenso.iRacLact1_Tom5
        ' The second lactation group follows the same layout as the first, shifted by six. Keys 7,
        ' 8 and 10 are required, and 9, 11 and 12 are optional, matching 1, 2, 4 and 3, 5, 6
        ' above.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 7).iAsistencias = ConteosCenso.iRacLact2_Tom1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 8).iAsistencias = ConteosCenso.iRacLact2_Tom2
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 9) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 9).iAsistencias = ConteosCenso.iRacLact2_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 10).iAsistencias = ConteosCenso.iRacLact2_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 11) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 11).iAsistencias = ConteosCenso.iRacLact2_Tom4
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 12) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 12).iAsistencias = ConteosCenso.iRacLact2_Tom5
        ' The first Comp group uses keys 13 to 20. Keys 13 to 18 are required and 19 and 20 are
        ' optional. This group has no Mer counter, unlike the next two.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 13).iAsistencias = ConteosCenso.iRacComp1_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 14).iAsistencias = ConteosCenso.iRacComp1_Tom1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 15).iAsistencias = ConteosCenso.iRacComp1_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 16).iAsistencias = ConteosCenso.iRacComp1_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 17).iAsistencias = ConteosCenso.iRacComp1_Tom2
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 18).iAsistencias = ConteosCenso.iRacComp1_Hid2
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 19) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 19).iAsistencias = ConteosCenso.iRacComp1_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 20) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 20).iAsistencias = ConteosCenso.iRacComp1_Tom4
        ' The second Comp group uses keys 21 to 29. The six keys 21 to 26 are required, and Mer,
        ' Tom3 and Tom4 (27 to 29) are optional.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 21).iAsistencias = ConteosCenso.iRacComp2_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 22).iAsistencias = ConteosCenso.iRacComp2_Tom1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 23).iAsistencias = ConteosCenso.iRacComp2_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 24).iAsistencias = ConteosCenso.iRacComp2_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 25).iAsistencias = ConteosCenso.iRacComp2_Tom2
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 26).iAsistencias = ConteosCenso.iRacComp2_Hid2
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 27) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 27).iAsistencias = ConteosCenso.iRacComp2_Mer
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 28) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 28).iAsistencias = ConteosCenso.iRacComp2_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 29) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 29).iAsistencias = ConteosCenso.iRacComp2_Tom4
        ' The third Comp group uses keys 30 to 38. It has the same required and optional split as
        ' the second group, offset by nine.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 30).iAsistencias = ConteosCenso.iRacComp3_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 31).iAsistencias = ConteosCenso.iRacComp3_Tom1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 32).iAsistencias = ConteosCenso.iRacComp3_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 33).iAsistencias = ConteosCenso.iRacComp3_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 34).iAsistencias = ConteosCenso.iRacComp3_Tom2
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 35).iAsistencias = ConteosCenso.iRacComp3_Hid2
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 36) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 36).iAsistencias = ConteosCenso.iRacComp3_Mer
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 37) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 37).iAsistencias = ConteosCenso.iRacComp3_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 38) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 38).iAsistencias = ConteosCenso.iRacComp3_Tom4
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 39).iAsistencias = ConteosCenso.iRacTran1_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 40).iAsistencias = ConteosCenso.iRacTran1_Tom1
        ' The Hid1 counter of the first Tran group goes to key 64, not to a key between 40 and 41.
        ' Required keys for this group are therefore 39, 40, 64, 41, 42 and 43.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 64).iAsistencias = ConteosCenso.iRacTran1_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 41).iAsistencias = ConteosCenso.iRacTran1_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 42).iAsistencias = ConteosCenso.iRacTran1_Tom2
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 43).iAsistencias = ConteosCenso.iRacTran1_Hid2
        ' The first Tran group has four optional keys, 44 to 47, which carry the ColRef1, Mer,
        ' Tom3 and ColRef2 counters.
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 44) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 44).iAsistencias = ConteosCenso.iRacTran1_ColRef1
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 45) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 45).iAsistencias = ConteosCenso.iRacTran1_Mer
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 46) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 46).iAsistencias = ConteosCenso.iRacTran1_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 47) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 47).iAsistencias = ConteosCenso.iRacTran1_ColRef2
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 48).iAsistencias = ConteosCenso.iRacTran2_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 49).iAsistencias = ConteosCenso.iRacTran2_Tom1
        ' Like the first Tran group, the second places Hid1 outside its run, on key 65. Its
        ' required keys are 48, 49, 65, 50, 51 and 52, and keys 53 to 56 are optional.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 65).iAsistencias = ConteosCenso.iRacTran2_Hid1
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 50).iAsistencias = ConteosCenso.iRacTran2_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 51).iAsistencias = ConteosCenso.iRacTran2_Tom2
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 52).iAsistencias = ConteosCenso.iRacTran2_Hid2
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 53) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 53).iAsistencias = ConteosCenso.iRacTran2_ColRef1
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 54) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 54).iAsistencias = ConteosCenso.iRacTran2_Mer
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 55) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 55).iAsistencias = ConteosCenso.iRacTran2_Tom3
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 56) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 56).iAsistencias = ConteosCenso.iRacTran2_ColRef2
        ' The first Norm group uses keys 57 to 63. Des, ColMat, Com and ColVes (57 to 60) are
        ' required, and ColRef1, Mer and ColRef2 (61 to 63) are optional.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 57).iAsistencias = ConteosCenso.iRacNorm1_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 58).iAsistencias = ConteosCenso.iRacNorm1_ColMat
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 59).iAsistencias = ConteosCenso.iRacNorm1_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 60).iAsistencias = ConteosCenso.iRacNorm1_ColVes
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 61) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 61).iAsistencias = ConteosCenso.iRacNorm1_ColRef1
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 62) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 62).iAsistencias = ConteosCenso.iRacNorm1_Mer
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 63) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 63).iAsistencias = ConteosCenso.iRacNorm1_ColRef2
        ' The second Norm group starts at key 66 because 64 and 65 are already taken by the Tran
        ' Hid1 counters. It uses keys 66 to 69 as required and 70 to 72 as optional.
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 66).iAsistencias = ConteosCenso.iRacNorm2_Des
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 67).iAsistencias = ConteosCenso.iRacNorm2_ColMat
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 68).iAsistencias = ConteosCenso.iRacNorm2_Com
        dlist.Single(Function(c) c.iCveHorarioAlimentacion = 69).iAsistencias = ConteosCenso.iRacNorm2_ColVes
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 70) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 70).iAsistencias = ConteosCenso.iRacNorm2_ColRef1
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 71) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 71).iAsistencias = ConteosCenso.iRacNorm2_Mer
        If dlist.Any(Function(c) c.iCveHorarioAlimentacion = 72) Then dlist.Single(Function(c) c.iCveHorarioAlimentacion = 72).iAsistencias = ConteosCenso.iRacNorm2_ColRef2
        ' The list returned here is the one read from the last census record, now carrying the
        ' updated iAsistencias values.
        Return dlist
    End Function


#End Region



End Class
