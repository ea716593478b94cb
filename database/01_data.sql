-- Catalogue rows a fresh unit needs and that no setup path of the code creates.
-- Only what the code names: the unit row, its rooms and shifts come from DBConfig's first
-- configuration (usp_UpdateUnidadStockAlimDetalle, usp_CreateTurno, usp_CreateSala); the rest of
-- the catalogues reach a unit from central (data-version commands) and are not invented here.

-- First user: the program cannot be entered without a login (usp_ReadIdentidadGetByLogin).
-- Login admin / password admin (frmAdminAcceso stores passwords as typed), profile ADMINISTRADOR.
insert into perfiles (OIDPerfil, strDescripcion, blnIsPermanente) values ('0001', 'ADMINISTRADOR', 0);
insert into personas (OIDPersona, strNombre, strAp_pat, strAp_mat, strEmail, dtFecAlta)
  values ('0001', 'ADMINISTRADOR', '', '', '', now());
insert into identidad (OIDPersona, OIDPerfil, strLogin, strPwd, dtTiempoVida, blnIsActivo, dtFecPwd)
  values ('0001', '0001', 'admin', 'admin', '2099-12-31', '1', '31/12/2099');

-- Status codes the commands set and test (requests, children, insured persons, credentials).
insert into estatus (CveEstatus, Descripcion) values
  (1, 'REGISTRADA'),   -- request registered
  (2, 'EN TRAMITE'),   -- request in process
  (3, 'INSCRITO'),     -- child/request enrolled, insured person active
  (4, 'BAJA'),         -- withdrawn
  (6, 'ACTIVA'),       -- active credential
  (7, 'EMITIDA'),      -- credential issued by frmEmisionCredencial, ready to print
  (8, 'BAJA');         -- withdrawn credential

-- Withdrawal types (frmBajaReporte: 01 DEFINITIVAS, 02 TEMPORALES).
insert into tipobaja (CveTipoBaja, Descripcion) values ('01', 'DEFINITIVA'), ('02', 'TEMPORAL');
-- Withdrawal reasons the commands test by code.
insert into motivobaja (CveMotivoBaja, Descripcion, CveTipoBaja) values
  ('01', 'LIMITE DE EDAD', '01'),
  ('04', 'NO RECOGER CREDENCIAL', '01'),
  ('07', 'CAMBIO DE UNIDAD', '01');

-- Who passes the door: 1 the insured person (the child's credential), 2 an authorised person.
insert into tipopersona (CveTipoPersona, Descripcion) values (1, 'ASEGURADO'), (2, 'PERSONA AUTORIZADA');

-- States (INEGI codes), listed by the address forms.
insert into entidadfederativa (CveEntidadFederativa, Descripcion) values
  (1, 'AGUASCALIENTES'), (2, 'BAJA CALIFORNIA'), (3, 'BAJA CALIFORNIA SUR'), (4, 'CAMPECHE'),
  (5, 'COAHUILA'), (6, 'COLIMA'), (7, 'CHIAPAS'), (8, 'CHIHUAHUA'), (9, 'CIUDAD DE MEXICO'),
  (10, 'DURANGO'), (11, 'GUANAJUATO'), (12, 'GUERRERO'), (13, 'HIDALGO'), (14, 'JALISCO'),
  (15, 'MEXICO'), (16, 'MICHOACAN'), (17, 'MORELOS'), (18, 'NAYARIT'), (19, 'NUEVO LEON'),
  (20, 'OAXACA'), (21, 'PUEBLA'), (22, 'QUERETARO'), (23, 'QUINTANA ROO'), (24, 'SAN LUIS POTOSI'),
  (25, 'SINALOA'), (26, 'SONORA'), (27, 'TABASCO'), (28, 'TAMAULIPAS'), (29, 'TLAXCALA'),
  (30, 'VERACRUZ'), (31, 'YUCATAN'), (32, 'ZACATECAS');

-- Food-planning parameters: InicioProcesosIniciales reads the last row on every start and divides
-- by iMinutasPorCiclo / 5 (a six-week cycle of five menus a week, as its comments work it out);
-- READ_PARAMETROS converts every date of the row, so the planning date is set too.
insert into tbl_pca_parametros (iCveParametro, dPlaneacion, dPrimeraMinuta, iMinutasPorCiclo, iMinutasPorPeriodo, cDescripcion)
  values (1, '2018-01-01', '2018-01-01', 30, 5, 'CICLO DE MINUTAS');

-- ===================== PlaCA catalogues =====================
-- The food-planning catalogues a unit plans, buys and reports with (plainest working form).
-- Regimens 1 and 2 are the infants (bottle feeds), 3 to 5 the complementary feeding, 6 and 7
-- transition, 8 and 9 normal (Framework's EPca_CatRegimenAlimenticio); ages in months and days.
insert into tbl_pca_catregimenalimenticio (iCveCatRegimenAlimenticio, cDescripcion, cEdad, iMesInicial, iDiaInicial, iMesFinal, iDiaFinal) values
  (1, 'LACTANTES I', '0 A 3 MESES', 0, 0, 3, 31), (2, 'LACTANTES II', '4 A 5 MESES', 4, 0, 5, 31),
  (3, 'COMPLEMENTARIA I', '6 MESES', 6, 0, 6, 31), (4, 'COMPLEMENTARIA II', '7 A 9 MESES', 7, 0, 9, 31),
  (5, 'COMPLEMENTARIA III', '10 A 11 MESES', 10, 0, 11, 31), (6, 'TRANSICION I', '12 A 18 MESES', 12, 0, 18, 31),
  (7, 'TRANSICION II', '19 A 23 MESES', 19, 0, 23, 31), (8, 'NORMAL I', '2 A 3 AÑOS', 24, 0, 47, 31),
  (9, 'NORMAL II', '4 A 6 AÑOS', 48, 0, 83, 31);
insert into tbl_pca_cattiempoalimentacion (iCveCatTiempoAlimentacion, cDescripcion) values
  (1, 'TOMA I'), (2, 'TOMA II'), (3, 'TOMA III'), (4, 'TOMA IV'), (5, 'TOMA V'), (6, 'HIDRATACION I'), (7, 'HIDRATACION II'),
  (8, 'DESAYUNO'), (9, 'COMIDA'), (10, 'MERIENDA'), (11, 'COLACION MATUTINA'), (12, 'COLACION VESPERTINA'),
  (13, 'COLACION REFRIGERADA I'), (14, 'COLACION REFRIGERADA II');
-- The 72 meal times of the census (EPca_HorarioAlimentacion): regimen, meal, hour and calorie range.
insert into tbl_pca_horarioalimentacion (iCveHorarioAlimentacion, iCveCatRegimenAlimenticio, iCveCatTiempoAlimentacion,
  cHoraProgramada, iKilocaloriasMinimo, iKilocaloriasMaximo, cDescripcion) values
  (1, 1, 1, '07:30', 0, 0, 'LACTANTES I TOMA I'), (2, 1, 2, '09:30', 0, 0, 'LACTANTES I TOMA II'), (3, 1, 6, '10:30', 0, 0, 'LACTANTES I HIDRATACION I'),
  (4, 1, 3, '11:30', 0, 0, 'LACTANTES I TOMA III'), (5, 1, 4, '13:30', 0, 0, 'LACTANTES I TOMA IV'), (6, 1, 5, '15:30', 0, 0, 'LACTANTES I TOMA V'),
  (7, 2, 1, '07:30', 0, 0, 'LACTANTES II TOMA I'), (8, 2, 2, '09:30', 0, 0, 'LACTANTES II TOMA II'), (9, 2, 6, '10:30', 0, 0, 'LACTANTES II HIDRATACION I'),
  (10, 2, 3, '11:30', 0, 0, 'LACTANTES II TOMA III'), (11, 2, 4, '13:30', 0, 0, 'LACTANTES II TOMA IV'), (12, 2, 5, '15:30', 0, 0, 'LACTANTES II TOMA V'),
  (13, 3, 8, '08:00', 250, 350, 'COMPLEMENTARIA I DESAYUNO'), (14, 3, 1, '10:00', 0, 0, 'COMPLEMENTARIA I TOMA I'), (15, 3, 6, '11:00', 0, 0, 'COMPLEMENTARIA I HIDRATACION I'),
  (16, 3, 9, '12:00', 350, 450, 'COMPLEMENTARIA I COMIDA'), (17, 3, 2, '13:30', 0, 0, 'COMPLEMENTARIA I TOMA II'), (18, 3, 7, '14:30', 0, 0, 'COMPLEMENTARIA I HIDRATACION II'),
  (19, 3, 3, '16:30', 0, 0, 'COMPLEMENTARIA I TOMA III'), (20, 3, 4, '17:30', 0, 0, 'COMPLEMENTARIA I TOMA IV'), (21, 4, 8, '08:00', 250, 350, 'COMPLEMENTARIA II DESAYUNO'),
  (22, 4, 1, '10:00', 0, 0, 'COMPLEMENTARIA II TOMA I'), (23, 4, 6, '11:00', 0, 0, 'COMPLEMENTARIA II HIDRATACION I'), (24, 4, 9, '12:00', 350, 450, 'COMPLEMENTARIA II COMIDA'),
  (25, 4, 2, '13:30', 0, 0, 'COMPLEMENTARIA II TOMA II'), (26, 4, 7, '14:30', 0, 0, 'COMPLEMENTARIA II HIDRATACION II'), (27, 4, 10, '15:30', 200, 300, 'COMPLEMENTARIA II MERIENDA'),
  (28, 4, 3, '16:30', 0, 0, 'COMPLEMENTARIA II TOMA III'), (29, 4, 4, '17:30', 0, 0, 'COMPLEMENTARIA II TOMA IV'), (30, 5, 8, '08:00', 250, 350, 'COMPLEMENTARIA III DESAYUNO'),
  (31, 5, 1, '10:00', 0, 0, 'COMPLEMENTARIA III TOMA I'), (32, 5, 6, '11:00', 0, 0, 'COMPLEMENTARIA III HIDRATACION I'), (33, 5, 9, '12:00', 350, 450, 'COMPLEMENTARIA III COMIDA'),
  (34, 5, 2, '13:30', 0, 0, 'COMPLEMENTARIA III TOMA II'), (35, 5, 7, '14:30', 0, 0, 'COMPLEMENTARIA III HIDRATACION II'), (36, 5, 10, '15:30', 200, 300, 'COMPLEMENTARIA III MERIENDA'),
  (37, 5, 3, '16:30', 0, 0, 'COMPLEMENTARIA III TOMA III'), (38, 5, 4, '17:30', 0, 0, 'COMPLEMENTARIA III TOMA IV'), (39, 6, 8, '08:00', 250, 350, 'TRANSICION I DESAYUNO'),
  (40, 6, 1, '10:00', 0, 0, 'TRANSICION I TOMA I'), (41, 6, 6, '11:00', 0, 0, 'TRANSICION I HIDRATACION I'), (42, 6, 9, '12:30', 350, 450, 'TRANSICION I COMIDA'),
  (43, 6, 2, '14:00', 0, 0, 'TRANSICION I TOMA II'), (44, 6, 7, '15:00', 0, 0, 'TRANSICION I HIDRATACION II'), (45, 6, 13, '15:30', 100, 150, 'TRANSICION I COLACION REFRIGERADA I'),
  (46, 6, 10, '16:30', 200, 300, 'TRANSICION I MERIENDA'), (47, 6, 3, '17:30', 0, 0, 'TRANSICION I TOMA III'), (48, 6, 14, '18:30', 100, 150, 'TRANSICION I COLACION REFRIGERADA II'),
  (49, 7, 8, '08:00', 250, 350, 'TRANSICION II DESAYUNO'), (50, 7, 1, '10:00', 0, 0, 'TRANSICION II TOMA I'), (51, 7, 6, '11:00', 0, 0, 'TRANSICION II HIDRATACION I'),
  (52, 7, 9, '12:30', 350, 450, 'TRANSICION II COMIDA'), (53, 7, 2, '14:00', 0, 0, 'TRANSICION II TOMA II'), (54, 7, 7, '15:00', 0, 0, 'TRANSICION II HIDRATACION II'),
  (55, 7, 13, '15:30', 100, 150, 'TRANSICION II COLACION REFRIGERADA I'), (56, 7, 10, '16:30', 200, 300, 'TRANSICION II MERIENDA'), (57, 7, 3, '17:30', 0, 0, 'TRANSICION II TOMA III'),
  (58, 7, 14, '18:30', 100, 150, 'TRANSICION II COLACION REFRIGERADA II'), (59, 8, 8, '08:30', 250, 350, 'NORMAL I DESAYUNO'), (60, 8, 11, '10:30', 100, 150, 'NORMAL I COLACION MATUTINA'),
  (61, 8, 9, '13:00', 350, 450, 'NORMAL I COMIDA'), (62, 8, 12, '15:00', 100, 150, 'NORMAL I COLACION VESPERTINA'), (63, 8, 13, '15:30', 100, 150, 'NORMAL I COLACION REFRIGERADA I'),
  (64, 8, 10, '17:00', 200, 300, 'NORMAL I MERIENDA'), (65, 8, 14, '18:30', 100, 150, 'NORMAL I COLACION REFRIGERADA II'), (66, 9, 8, '08:30', 250, 350, 'NORMAL II DESAYUNO'),
  (67, 9, 11, '10:30', 100, 150, 'NORMAL II COLACION MATUTINA'), (68, 9, 9, '13:00', 350, 450, 'NORMAL II COMIDA'), (69, 9, 12, '15:00', 100, 150, 'NORMAL II COLACION VESPERTINA'),
  (70, 9, 13, '15:30', 100, 150, 'NORMAL II COLACION REFRIGERADA I'), (71, 9, 10, '17:00', 200, 300, 'NORMAL II MERIENDA'), (72, 9, 14, '18:30', 100, 150, 'NORMAL II COLACION REFRIGERADA II');
insert into tbl_pca_catunidadmedida (iCveCatUnidadMedida, cDescripcion, cAbreviatura) values
  (1, 'GRAMO', 'G'), (2, 'MILILITRO', 'ML'), (3, 'PIEZA', 'PZA'), (4, 'KILOGRAMO', 'KG'), (5, 'LITRO', 'L');
insert into tbl_pca_catgrupoalimenticio (iCveCatGrupoAlimenticio, cDescripcion) values
  (1, 'CEREALES Y TUBERCULOS'), (2, 'LEGUMINOSAS'), (3, 'ALIMENTOS DE ORIGEN ANIMAL'), (4, 'VERDURAS'), (5, 'FRUTAS'),
  (6, 'LECHE Y FORMULAS LACTEAS'), (7, 'AGUA'), (8, 'GRASAS Y AZUCARES');
-- Ingredients (4 is the water of a bottle, PlacaBuscarFormulaModProtSegCmd; 6 the salt the RDS
-- report rounds up), with the substitution group whose ingredients may replace them.
insert into tbl_pca_catingrediente (iCveIngrediente, cDescripcion, cClaveCBA, iCveCatGrupoAlimenticio, iCveCatUnidadMedida, iCveCatGrupoSustitucion) values
  (1, 'FORMULA LACTEA DE INICIO', '010.000.0001', 6, 1, null), (2, 'FORMULA LACTEA DE CONTINUACION', '010.000.0002', 6, 1, null),
  (3, 'LECHE EN POLVO', '010.000.0003', 6, 1, null), (4, 'AGUA PURIFICADA', '010.000.0004', 7, 2, null),
  (5, 'ARROZ', '010.000.0005', 1, 1, 1), (6, 'SAL YODADA', '010.000.0006', 8, 1, null),
  (7, 'ZANAHORIA', '010.000.0007', 4, 1, 2), (8, 'CALABACITA', '010.000.0008', 4, 1, 2),
  (9, 'PECHUGA DE POLLO', '010.000.0009', 3, 1, 3), (10, 'HUEVO', '010.000.0010', 3, 1, 3),
  (11, 'FRIJOL', '010.000.0011', 2, 1, 4), (12, 'TORTILLA DE MAIZ', '010.000.0012', 1, 1, 1),
  (13, 'PAN BLANCO', '010.000.0013', 1, 1, 1), (14, 'ACEITE VEGETAL', '010.000.0014', 8, 2, null),
  (15, 'AZUCAR', '010.000.0015', 8, 1, null), (16, 'AVENA', '010.000.0016', 1, 1, 1),
  (17, 'MANZANA', '010.000.0017', 5, 1, 5), (18, 'PLATANO', '010.000.0018', 5, 1, 5),
  (19, 'LECHE ENTERA', '010.000.0019', 6, 2, null), (20, 'PAPA', '010.000.0020', 1, 1, 1);
insert into tbl_pca_catingredientesustitucion (iCveCatIngredienteSustitucion, iCveCatGrupoSustitucion, cDescripcion) values
  (1, 1, 'PASTA PARA SOPA'), (2, 1, 'PAN INTEGRAL'), (3, 2, 'CHAYOTE'), (4, 2, 'EJOTE'), (5, 3, 'PESCADO'),
  (6, 3, 'CARNE DE RES'), (7, 4, 'LENTEJA'), (8, 4, 'GARBANZO'), (9, 5, 'PAPAYA'), (10, 5, 'MELON');
-- Dishes: type 1 drinks and 2 dishes take the fruit assigned to a menu, 3 take none. The bottle
-- dishes of each formula come in 120 and 150 ml (the second is the 150 ml reserve's).
insert into tbl_pca_catplatillo (iCveCatPlatillo, cDescripcion, iTipoPlatillo, dKilocalorias) values
  (1, 'FORMULA DE INICIO 120 ML', 3, 80), (2, 'FORMULA DE INICIO 150 ML', 3, 100),
  (3, 'FORMULA DE CONTINUACION 120 ML', 3, 85), (4, 'FORMULA DE CONTINUACION 150 ML', 3, 105),
  (5, 'LECHE 120 ML', 3, 80), (6, 'LECHE 150 ML', 3, 100), (7, 'AGUA NATURAL', 3, 0), (8, 'AGUA DE FRUTA', 1, 40),
  (9, 'PAPILLA DE FRUTA', 2, 60), (10, 'PAPILLA DE ARROZ CON ZANAHORIA', 3, 300), (11, 'PURE DE CALABACITA CON POLLO', 3, 400),
  (12, 'AVENA CON LECHE', 3, 300), (13, 'HUEVO REVUELTO CON TORTILLA', 3, 320), (14, 'SOPA DE ARROZ', 3, 380),
  (15, 'POLLO CON VERDURAS', 3, 420), (16, 'FRIJOLES DE LA OLLA CON TORTILLA', 3, 400), (17, 'PAN CON LECHE', 3, 250),
  (18, 'FRUTA PICADA', 2, 120), (19, 'PURE DE PAPA', 3, 380), (20, 'TORTITAS DE PAPA CON HUEVO', 3, 330);
-- Portion of each ingredient per child (grams or millilitres).
insert into tbl_pca_platilloingrediente (iCveCatPlatillo, iCveIngrediente, dCantidad, iGramos) values
  (1, 4, 120, 120), (1, 1, 16.8, 17), (2, 4, 150, 150), (2, 1, 21, 21), (3, 4, 120, 120), (3, 2, 16.8, 17),
  (4, 4, 150, 150), (4, 2, 21, 21), (5, 4, 120, 120), (5, 3, 15, 15), (6, 4, 150, 150), (6, 3, 19, 19),
  (7, 4, 120, 120), (8, 4, 200, 200), (8, 15, 5, 5), (9, 17, 80, 80),
  (10, 5, 15, 15), (10, 7, 40, 40), (10, 4, 80, 80), (11, 8, 50, 50), (11, 9, 30, 30), (11, 14, 2, 2), (11, 6, 0.3, 0),
  (12, 16, 20, 20), (12, 19, 150, 150), (12, 15, 5, 5), (13, 10, 50, 50), (13, 12, 30, 30), (13, 14, 3, 3), (13, 6, 0.3, 0),
  (14, 5, 30, 30), (14, 7, 10, 10), (14, 14, 3, 3), (14, 6, 0.3, 0), (15, 9, 60, 60), (15, 8, 40, 40), (15, 7, 30, 30),
  (15, 14, 3, 3), (15, 6, 0.3, 0), (16, 11, 30, 30), (16, 12, 30, 30), (16, 6, 0.3, 0), (17, 13, 30, 30), (17, 19, 150, 150),
  (18, 18, 60, 60), (19, 20, 60, 60), (19, 19, 20, 20), (19, 6, 0.3, 0), (20, 20, 50, 50), (20, 10, 30, 30), (20, 14, 3, 3);
-- The menu cycle: menus 1 to 40, the blocks of ten PlacaGenerarPlaneacionCmd plans from menus 1, 11,
-- 21 and 31 (two weeks each). Menu n serves at each meal time one dish by the meal and the regimen,
-- the main dishes alternating over the menus. Key n * 100 + meal time.
insert into tbl_pca_menu (iCveMenu, iNumeroMinuta, iConsecutivo, iCveCatRegimenAlimenticio, iCveHorarioAlimentacion, iCveCatPlatillo)
select n * 100 + h.iCveHorarioAlimentacion, n, n, h.iCveCatRegimenAlimenticio, h.iCveHorarioAlimentacion,
       case when h.iCveCatTiempoAlimentacion <= 5 then
              (case h.iCveCatRegimenAlimenticio when 1 then 1 when 2 then 3 else 5 end) + (case when h.iCveCatTiempoAlimentacion <= 2 then 0 else 1 end)
            when h.iCveCatTiempoAlimentacion = 6 then 7
            when h.iCveCatTiempoAlimentacion in (7, 12) then 8
            when h.iCveCatTiempoAlimentacion = 8 and h.iCveCatRegimenAlimenticio <= 5 then case n % 2 when 1 then 10 else 12 end
            when h.iCveCatTiempoAlimentacion = 8 then case n % 3 when 1 then 13 when 2 then 20 else 12 end
            when h.iCveCatTiempoAlimentacion = 9 and h.iCveCatRegimenAlimenticio <= 5 then case n % 2 when 1 then 11 else 19 end
            when h.iCveCatTiempoAlimentacion = 9 then case n % 3 when 1 then 15 when 2 then 14 else 16 end
            when h.iCveCatTiempoAlimentacion = 10 and h.iCveCatRegimenAlimenticio <= 5 then 9
            when h.iCveCatTiempoAlimentacion in (10, 13) then 17
            else 18 end
from generate_series(1, 40) n cross join tbl_pca_horarioalimentacion h;
-- Fruits: proportion per child for water and for dishes, correction factor; assignment 1 water, 2 dish, 3 both.
insert into tbl_pca_catfrutas (iCveCatFrutas, cDescripcion, dProporcionParaAgua, dProporcionParaPlatillo, dFactorCorreccion,
  iCveCatUnidadMedida, iCveAsignacionAguaPlatillo) values
  (1, 'MANZANA', 30, 80, 1.15, 1, 3), (2, 'PLATANO', 0, 80, 1.30, 1, 2), (3, 'GUAYABA', 40, 80, 1.10, 1, 3),
  (4, 'PAPAYA', 40, 80, 1.35, 1, 3), (5, 'MELON', 50, 80, 1.50, 1, 3), (6, 'NARANJA', 60, 0, 1.40, 1, 1),
  (7, 'SANDIA', 60, 80, 1.60, 1, 3), (8, 'PERA', 30, 80, 1.15, 1, 3);
-- The three stocks (frmIngresaStock's Stock 1 to 3) and what each holds and needs.
insert into tbl_pca_cattipostock (iCveTipoStock, cDescripcion) values
  (1, 'STOCK 1 ABARROTES'), (2, 'STOCK 2 FORMULAS LACTEAS'), (3, 'STOCK 3 RESERVA');
insert into tbl_pca_stockalimentos (iCveStockAlimentos, iCveTipoStock, iCveIngrediente, cRacionNino, cPresentacion,
  dCantidadNecesaria, cUnidadMedidaPresentacion) values
  (1, 1, 5, '30 G', '1 KG', 10, 'KG'), (2, 1, 11, '30 G', '1 KG', 8, 'KG'), (3, 1, 14, '3 ML', '1 L', 5, 'L'),
  (4, 1, 15, '5 G', '1 KG', 5, 'KG'), (5, 1, 16, '20 G', '1 KG', 4, 'KG'), (6, 2, 1, '21 G', '0.8 KG', 6, 'KG'),
  (7, 2, 2, '21 G', '0.8 KG', 6, 'KG'), (8, 2, 3, '19 G', '1 KG', 6, 'KG'), (9, 3, 4, '150 ML', '20 L', 100, 'L'),
  (10, 3, 6, '1 G', '1 KG', 2, 'KG');
-- The calendar's non-working days (frmDiasNoLaborables): the official holidays of 2026 and 2027.
insert into dianolaborable (FechaProgramada, Descripcion) values
  ('2026-01-01', 'AÑO NUEVO'), ('2026-02-02', 'DIA DE LA CONSTITUCION'), ('2026-03-16', 'NATALICIO DE BENITO JUAREZ'),
  ('2026-05-01', 'DIA DEL TRABAJO'), ('2026-09-16', 'DIA DE LA INDEPENDENCIA'), ('2026-11-16', 'DIA DE LA REVOLUCION'),
  ('2026-12-25', 'NAVIDAD'), ('2027-01-01', 'AÑO NUEVO'), ('2027-02-01', 'DIA DE LA CONSTITUCION'),
  ('2027-03-15', 'NATALICIO DE BENITO JUAREZ'), ('2027-05-01', 'DIA DEL TRABAJO'), ('2027-09-16', 'DIA DE LA INDEPENDENCIA'),
  ('2027-11-15', 'DIA DE LA REVOLUCION'), ('2027-12-25', 'NAVIDAD');
