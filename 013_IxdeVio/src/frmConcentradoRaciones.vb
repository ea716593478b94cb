' Converts a census record's per-schedule attendance details into one flat ration-count DTO, where
' each field holds the attendance of one feeding schedule code. The class is a partial form, and
' this part holds only the single private mapping function. Each field is filled by searching the
' detail list for one fixed iCveHorarioAlimentacion value, from 1 to 72, and copying its
' iAsistencias. Some codes must be present exactly once. Others are optional and are copied only
' when found, so the result's shape depends on which schedules the census contains.
Imports BELDETOR.Dto

Partial Class frmConcentradoRaciones
    Inherits AbstractForm

#Region "obtenerAsistenciasCenso"

    ''' <summary>
    ''' The caller must supply a census whose Lista_Pca_Censo_Detalle holds exactly one entry for
    ''' each mandatory code. A missing mandatory code makes Single throw InvalidOperationException,
    ''' and nothing is returned. A passing example is a list with codes 1, 2 and 4 but not 3:
    ''' iRacLact1_Hid1 is skipped and the method continues.
    ''' </summary>
    Private Function ObtenerAsistenciasCenso(ByVal conteosCenso As Placa.Pca_CensoExtendedDto) As Placa.Pca_ConteosConcentradoRacionesDto

        ' Every lookup below searches this same list. Its order has no effect, because each field
        ' is chosen by code value rather than by position. Entries with codes outside 1 to 72 are
        ' ignored.
        Dim asistenciasPorTurno = conteosCenso.Lista_Pca_Censo_Detalle
        ' Fields whose optional code is absent are never assigned. They keep whatever value a
        ' freshly constructed DTO gives them, so callers cannot tell an absent schedule from that
        ' initial value.
        Dim conteosTurnos = New Placa.Pca_ConteosConcentradoRacionesDto

        ' Unguarded Single calls are mandatory lookups. They throw when the code has zero matches,
        ' and also when it has two or more matches.
        conteosTurnos.iRacLact1_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 1).iAsistencias
        conteosTurnos.iRacLact1_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 2).iAsistencias
        ' The Any guard only covers the absent case. If code 3 appeared twice, Any would still be
        ' true and Single would then throw, so the optional codes must not repeat either.
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 3) Then
            conteosTurnos.iRacLact1_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 3).iAsistencias
        End If
        ' In the Lact1 group, codes 1, 2 and 4 are mandatory, and codes 3, 5 and 6 are optional.
        ' For example, if code 5 has iAsistencias 12 and there is no code 6, then iRacLact1_Tom4
        ' becomes 12 and iRacLact1_Tom5 is left untouched.
        conteosTurnos.iRacLact1_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 4).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 5) Then
            conteosTurnos.iRacLact1_Tom4 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 5).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 6) Then
            conteosTurnos.iRacLact1_Tom5 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 6).iAsistencias
        End If

        ' The Lact2 group repeats the Lact1 pattern with every code shifted by 6. Codes 7, 8 and
        ' 10 are mandatory, and codes 9, 11 and 12 are optional.
        conteosTurnos.iRacLact2_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 7).iAsistencias
        conteosTurnos.iRacLact2_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 8).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 9) Then
            conteosTurnos.iRacLact2_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 9).iAsistencias
        End If
        conteosTurnos.iRacLact2_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 10).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 11) Then
            conteosTurnos.iRacLact2_Tom4 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 11).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 12) Then
            conteosTurnos.iRacLact2_Tom5 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 12).iAsistencias
        End If

        ' In the Comp1 group, all six codes from 13 to 18 are mandatory. Only the two trailing
        ' codes, 19 and 20, are optional.
        conteosTurnos.iRacComp1_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 13).iAsistencias
        conteosTurnos.iRacComp1_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 14).iAsistencias
        conteosTurnos.iRacComp1_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 15).iAsistencias
        conteosTurnos.iRacComp1_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 16).iAsistencias
        conteosTurnos.iRacComp1_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 17).iAsistencias
        conteosTurnos.iRacComp1_Hid2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 18).iAsistencias
        ' The optional fields are checked one at a time and independently. Having code 20 without
        ' code 19 fills iRacComp1_Tom4 and leaves iRacComp1_Tom3 unset.
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 19) Then
            conteosTurnos.iRacComp1_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 19).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 20) Then
            conteosTurnos.iRacComp1_Tom4 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 20).iAsistencias
        End If

        ' In the Comp2 group, codes 21 to 26 are mandatory. Unlike Comp1, it has three optional
        ' codes, 27 to 29, and the first of them feeds a _Mer field.
        conteosTurnos.iRacComp2_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 21).iAsistencias
        conteosTurnos.iRacComp2_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 22).iAsistencias
        conteosTurnos.iRacComp2_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 23).iAsistencias
        conteosTurnos.iRacComp2_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 24).iAsistencias
        conteosTurnos.iRacComp2_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 25).iAsistencias
        conteosTurnos.iRacComp2_Hid2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 26).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 27) Then
            conteosTurnos.iRacComp2_Mer = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 27).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 28) Then
            conteosTurnos.iRacComp2_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 28).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 29) Then
            conteosTurnos.iRacComp2_Tom4 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 29).iAsistencias
        End If

        ' The Comp3 group has the same layout as Comp2 with every code shifted by 9. Codes 30 to
        ' 35 are mandatory, and codes 36 to 38 are optional.
        conteosTurnos.iRacComp3_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 30).iAsistencias
        conteosTurnos.iRacComp3_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 31).iAsistencias
        conteosTurnos.iRacComp3_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 32).iAsistencias
        conteosTurnos.iRacComp3_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 33).iAsistencias
        conteosTurnos.iRacComp3_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 34).iAsistencias
        conteosTurnos.iRacComp3_Hid2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 35).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 36) Then
            conteosTurnos.iRacComp3_Mer = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 36).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 37) Then
            conteosTurnos.iRacComp3_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 37).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 38) Then
            conteosTurnos.iRacComp3_Tom4 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 38).iAsistencias
        End If

        ' The Tran1 group draws on codes 39 to 43, plus code 64, all mandatory. Codes 44 to 47 are
        ' optional.
        conteosTurnos.iRacTran1_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 39).iAsistencias
        conteosTurnos.iRacTran1_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 40).iAsistencias
        ' The code here is not sequential. iRacTran1_Hid1 reads code 64, not a number between 40
        ' and 41. Renumbering the codes in this group would mean keeping this out-of-range
        ' mapping.
        conteosTurnos.iRacTran1_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 64).iAsistencias
        conteosTurnos.iRacTran1_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 41).iAsistencias
        conteosTurnos.iRacTran1_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 42).iAsistencias
        conteosTurnos.iRacTran1_Hid2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 43).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 44) Then
            conteosTurnos.iRacTran1_ColRef1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 44).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 45) Then
            conteosTurnos.iRacTran1_Mer = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 45).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 46) Then
            conteosTurnos.iRacTran1_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 46).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 47) Then
            conteosTurnos.iRacTran1_ColRef2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 47).iAsistencias
        End If

        ' The Tran2 group mirrors Tran1 with every code shifted by 9. Codes 48 to 52 are
        ' mandatory, and codes 53 to 56 are optional.
        conteosTurnos.iRacTran2_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 48).iAsistencias
        conteosTurnos.iRacTran2_Tom1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 49).iAsistencias
        ' Like Tran1's Hid1 field, this one uses an out-of-sequence code. Code 65 feeds
        ' iRacTran2_Hid1, sitting between codes 49 and 50 in the field order.
        conteosTurnos.iRacTran2_Hid1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 65).iAsistencias
        conteosTurnos.iRacTran2_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 50).iAsistencias
        conteosTurnos.iRacTran2_Tom2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 51).iAsistencias
        conteosTurnos.iRacTran2_Hid2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 52).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 53) Then
            conteosTurnos.iRacTran2_ColRef1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 53).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 54) Then
            conteosTurnos.iRacTran2_Mer = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 54).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 55) Then
            conteosTurnos.iRacTran2_Tom3 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 55).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 56) Then
            conteosTurnos.iRacTran2_ColRef2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 56).iAsistencias
        End If

        ' The Norm groups use a different set of fields: Des, ColMat, Com, ColVes, ColRef1, Mer
        ' and ColRef2. In Norm1, codes 57 to 60 are mandatory and codes 61 to 63 are optional.
        conteosTurnos.iRacNorm1_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 57).iAsistencias
        conteosTurnos.iRacNorm1_ColMat = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 58).iAsistencias
        conteosTurnos.iRacNorm1_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 59).iAsistencias
        conteosTurnos.iRacNorm1_ColVes = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 60).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 61) Then
            conteosTurnos.iRacNorm1_ColRef1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 61).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 62) Then
            conteosTurnos.iRacNorm1_Mer = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 62).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 63) Then
            conteosTurnos.iRacNorm1_ColRef2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 63).iAsistencias
        End If

        ' Norm2 starts at code 66 rather than 64, because codes 64 and 65 are already taken by the
        ' Tran Hid1 fields. Codes 66 to 69 are mandatory, and codes 70 to 72 are optional.
        conteosTurnos.iRacNorm2_Des = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 66).iAsistencias
        conteosTurnos.iRacNorm2_ColMat = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 67).iAsistencias
        conteosTurnos.iRacNorm2_Com = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 68).iAsistencias
        conteosTurnos.iRacNorm2_ColVes = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 69).iAsistencias
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 70) Then
            conteosTurnos.iRacNorm2_ColRef1 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 70).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 71) Then
            conteosTurnos.iRacNorm2_Mer = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 71).iAsistencias
        End If
        If asistenciasPorTurno.Any(Function(c) c.iCveHorarioAlimentacion = 72) Then
            conteosTurnos.iRacNorm2_ColRef2 = asistenciasPorTurno.Single(Function(c) c.iCveHorarioAlimentacion = 72).iAsistencias
        End If

        ' The method only reaches this return after all 48 mandatory lookups have succeeded. The
        ' returned DTO is a new object and does not share state with conteosCenso.
        Return conteosTurnos
    End Function

#End Region

End Class
