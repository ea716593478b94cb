Imports BELDETOR.Dto
Imports BELDETOR.Command.Placa.ConcentradoDeRaciones

''' <summary>
''' The food-planning catalogue the PlaCA form tests plan with (as the database tests' DatosPlaca):
''' regimen 1 (feed, meal time 1, formula dish 9950) and regimen 3 (breakfast, meal time 13, puree
''' 9951 whose carrot 9911 has the substitute 9970), menus 1 to 40, the fruit 9980 for water and dishes; and a planning of
''' week 1 of the cycle: menus 11 to 20 from the Monday two weeks ahead, for 4 feeds and 6 breakfasts
''' (and 5 children at each meal of regimen normal I).
''' </summary>
Friend Module DatosPlaca

    Public Sub Catalogos()
        ' The calendar's holidays near today are parked (BorraCatalogos puts them back), so the
        ' planned menus fall Monday to Friday whatever the date the tests run.
        Sql("update dianolaborable set FechaProgramada = FechaProgramada + interval '1000 years' where FechaProgramada between current_date - 28 and current_date + 56")
        Sql("insert into tbl_pca_catregimenalimenticio values (1, 'LACTANTES I', '0 A 5 MESES', 0, 0, 5, 31), " &
            "(3, 'COMIDAS I', '12 A 17 MESES', 12, 0, 17, 31) on conflict do nothing")
        Sql("insert into tbl_pca_cattiempoalimentacion values (9901, 'TOMA PRUEBA'), (9902, 'DESAYUNO PRUEBA') on conflict do nothing")
        Sql("insert into tbl_pca_horarioalimentacion values (1, 1, 9901, '08:00', 0, 0, 'TOMA 1'), " &
            "(13, 3, 9902, '08:30', 200, 300, 'DESAYUNO') on conflict do nothing")
        Sql("insert into tbl_pca_catingrediente (iCveIngrediente, cDescripcion, iCveCatGrupoSustitucion) values " &
            "(9910, 'LECHE PRUEBA', null), (9911, 'ZANAHORIA PRUEBA', 9990), (9913, 'AGUA PRUEBA', null)")
        Sql("insert into tbl_pca_catingredientesustitucion values (9970, 9990, 'CALABAZA PRUEBA'), (9971, 9991, 'PAN PRUEBA')")
        Sql("insert into tbl_pca_catplatillo values (9950, 'FORMULA PRUEBA', null, 80), (9951, 'PAPILLA PRUEBA', 2, 150), (9952, 'AGUA DE FRUTA PRUEBA', 1, 40)")
        Sql("insert into tbl_pca_platilloingrediente values (9950, 9910, 15, 15), (9951, 9911, 30, 30), (9952, 9913, 200, 200)")
        Sql("insert into tbl_pca_menu select 99000 + n, n, 1, 1, 1, 9950 from generate_series(1, 40) n")
        Sql("insert into tbl_pca_menu select 99100 + n, n, 1, 3, 13, 9951 from generate_series(1, 40) n")
        Sql("insert into tbl_pca_menu values (99201, null, 2, 3, 13, 9952)")
        Sql("insert into tbl_pca_catfrutas values (9980, 'MANZANA PRUEBA', 0.5, 0.25, 1, null, 3)")
    End Sub

    Public Sub BorraCatalogos()
        Sql("update dianolaborable set FechaProgramada = FechaProgramada - interval '1000 years' where FechaProgramada >= '3000-01-01'")
        Sql("delete from tbl_pca_catfrutas where iCveCatFrutas = 9980")
        Sql("delete from tbl_pca_menu where iCveMenu between 99000 and 99299")
        Sql("delete from tbl_pca_platilloingrediente where iCveCatPlatillo in (9950, 9951, 9952)")
        Sql("delete from tbl_pca_catplatillo where iCveCatPlatillo in (9950, 9951, 9952)")
        Sql("delete from tbl_pca_catingredientesustitucion where iCveCatIngredienteSustitucion in (9970, 9971)")
        Sql("delete from tbl_pca_catingrediente where iCveIngrediente in (9910, 9911, 9913)")
        Sql("delete from tbl_pca_horarioalimentacion where iCveCatTiempoAlimentacion in (9901, 9902)")
        Sql("delete from tbl_pca_cattiempoalimentacion where iCveCatTiempoAlimentacion in (9901, 9902)")
        Sql("delete from tbl_pca_catregimenalimenticio where cEdad in ('0 A 5 MESES', '12 A 17 MESES')")
    End Sub

    Public Function UltimoConcentrado() As Integer
        Return CInt(Sql("select coalesce(max(iCveConcentradoRaciones), 0) from tbl_pca_concentradoraciones"))
    End Function

    ''' <summary>Plans week 1 of the cycle; returns the planned concentrate's key.</summary>
    Public Function Planea() As Integer
        Dim censo As New Pca_CensoDto()
        censo.Pca_ConcentradoRacionesDto = New Pca_ConcentradoRacionesDto() With {.dFechaCreacion = Date.Now, .bAutomatico = False}
        censo.Lista_Pca_Censo_Detalle = New List(Of Pca_Censo_DetalleDto) From {
            New Pca_Censo_DetalleDto() With {.iCveHorarioAlimentacion = 1, .iAsistencias = 4},
            New Pca_Censo_DetalleDto() With {.iCveHorarioAlimentacion = 13, .iAsistencias = 6}}
        ' And the shipped catalogue's seven meal times of regimen normal I (57 to 63), 5 children each.
        censo.Lista_Pca_Censo_Detalle.AddRange(Enumerable.Range(57, 7).Select(Function(h) New Pca_Censo_DetalleDto() With {.iCveHorarioAlimentacion = h, .iAsistencias = 5}))
        Dim planeacion As New PlacaGenerarPlaneacionCmd(1, censo)
        Xunit.Assert.Empty(planeacion.Execute())
        Return Integer.Parse(planeacion.GetResult())
    End Function

    ''' <summary>The Monday of the planned menus (two weeks after this one).</summary>
    Public Function LunesPlaneado() As Date
        Return BELDETOR.Framework.Util.CommonUtils.GetDateFirstDayWeek(Date.Now).Date.AddDays(14)
    End Function

    Public Sub BorraPlaneacion(ByVal concentradoPrevio As Integer)
        Dim minutas As String = "select iCveMinutaDesarrollada from tbl_pca_minutadesarrollada where iCveConcentradoRaciones > " & concentradoPrevio
        Sql("delete from tbl_pca_ordencompra_detalle where iCveOrdenCompra in (select iCveOrdenCompra from tbl_pca_minutadesarrollada where iCveConcentradoRaciones > " & concentradoPrevio & ")")
        Sql("delete from tbl_pca_ordencompra where iCveOrdenCompra in (select iCveOrdenCompra from tbl_pca_minutadesarrollada where iCveConcentradoRaciones > " & concentradoPrevio & ")")
        Sql("delete from tbl_pca_controlfrutasminutadesarrollada where iCveCatFrutas = 9980")
        Sql("delete from tbl_pca_minutadesarrollada_detalle where iCveMinutaDesarrollada in (" & minutas & ")")
        Sql("delete from tbl_pca_minutadesarrollada where iCveConcentradoRaciones > " & concentradoPrevio)
        Sql("delete from tbl_pca_censo_detalle where iCveCenso in (select iCveCenso from tbl_pca_censo where iCveConcentradoRaciones > " & concentradoPrevio & ")")
        Sql("delete from tbl_pca_censo where iCveConcentradoRaciones > " & concentradoPrevio)
        Sql("delete from tbl_pca_concentradoraciones where iCveConcentradoRaciones > " & concentradoPrevio)
        Sql("delete from tbl_pca_intercambiotiempoalimentacion where iCveMenu between 99000 and 99299")
    End Sub

End Module
