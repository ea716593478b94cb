-- Weight and height control: the children's measurements (ninostallapeso: Peso kg, Talla cm, PC
-- head circumference; TipoPeso / TipoTalla the evaluation against the WHO tables, keys of
-- catindpeso / catindtalla), the WHO tables (catpesooms, cattallaoms) and the medical verdicts
-- (dictamenmedico). DAOs: NinoTallaPesoDao.2.cs, PesoTalla/ExpPesoTallaTablaOmsPeDao.2.cs,
-- PesoTalla/ExpPesoTallaTablaOmsTaDao.2.cs, DictamenMedicoDao.2.cs.
-- Alterations (frmReportePesoTalla): weight keys 1, 2, 3 and 6, height keys 6 and 7. A child is
-- measured monthly: the next measurement is due a month after the last one (or after enrolment).

-- ===================== Helpers =====================
create or replace function pt_imc(p_peso numeric, p_talla numeric)
returns numeric language sql immutable as $$
  select case when coalesce(p_talla, 0) > 0 then round(p_peso / ((p_talla / 100.0) ^ 2), 2) end;
$$;

create or replace function pt_alterado_peso(p_tipo integer)
returns boolean language sql immutable as $$ select coalesce(p_tipo in (1, 2, 3, 6), false); $$;

create or replace function pt_alterado_talla(p_tipo integer)
returns boolean language sql immutable as $$ select coalesce(p_tipo in (6, 7), false); $$;

-- The child's last measurement.
create or replace function pt_ultima(p_curp varchar)
returns table (FechaMedicion timestamp, Peso numeric, Talla numeric, PC numeric) language sql stable as $$
  select t.FechaMedicion, t.Peso, t.Talla, t.PC from ninostallapeso t where t.CURPNino = p_curp
  order by t.FechaMedicion desc limit 1;
$$;

-- Enrolled children today with their last measurement and the date the next one is due.
create or replace function pt_programacion()
returns table (curp varchar, sala varchar, fec_um timestamp, fec_p timestamp, peso numeric, talla numeric, pc numeric)
language sql stable as $$
  select k.curp, ns.Descripcion, u.FechaMedicion,
         coalesce(u.FechaMedicion, n.FechaInscripcion) + interval '1 month', u.Peso, u.Talla, u.PC
  from asi_ninos_activos(current_date) k
  join ninos n on n.CURPNino = k.curp
  left join numerossala ns on ns.CveNumeroSala = k.sala
  left join lateral pt_ultima(k.curp) u on true;
$$;

-- ===================== Measurements =====================
create or replace function usp_createninotallapeso(p_ccurpnino varchar, p_npeso numeric, p_ntalla numeric,
  p_dfechamedicion timestamp, p_cobservaciones varchar, p_cacciones varchar, p_itipopeso integer,
  p_itipotalla integer, p_npc numeric)
returns void language sql as $$
  insert into ninostallapeso (CURPNino, FechaMedicion, Peso, Talla, Observaciones, Acciones, TipoPeso, TipoTalla, PC, bEnviar)
  values (p_ccurpnino, p_dfechamedicion, p_npeso, p_ntalla, p_cobservaciones, p_cacciones, p_itipopeso, p_itipotalla,
          p_npc, true);
$$;

create or replace function usp_updateninotallapeso(p_ccurpnino varchar, p_npeso numeric, p_ntalla numeric,
  p_dfechamedicion timestamp, p_cobservaciones varchar, p_cacciones varchar, p_itipopeso integer,
  p_itipotalla integer, p_npc numeric)
returns void language sql as $$
  update ninostallapeso
     set Peso = p_npeso, Talla = p_ntalla, Observaciones = p_cobservaciones, Acciones = p_cacciones,
         TipoPeso = p_itipopeso, TipoTalla = p_itipotalla, PC = p_npc, bEnviar = true
   where CURPNino = p_ccurpnino and FechaMedicion::date = p_dfechamedicion::date;
$$;

create or replace function usp_deleteninotallapeso(p_ccurpnino varchar, p_dfechamedicion timestamp)
returns void language sql as $$
  delete from ninostallapeso where CURPNino = p_ccurpnino and FechaMedicion::date = p_dfechamedicion::date;
$$;

-- SEARCH_NINO_TALLA_PESO_POR_CURP
create or replace function usp_readninotallapeso(p_ccurpnino varchar)
returns table (CURPNino varchar, Peso numeric, Talla numeric, FechaMedicion timestamp, Observaciones varchar,
               Acciones varchar, TipoPeso integer, TipoTalla integer)
language sql stable as $$
  select t.CURPNino, t.Peso, t.Talla, t.FechaMedicion, t.Observaciones, t.Acciones, t.TipoPeso, t.TipoTalla
  from ninostallapeso t where t.CURPNino = p_ccurpnino order by t.FechaMedicion;
$$;

-- GET_FECHA_MEDICION: the measurement of that day.
create or replace function usp_readninostallapesofechamedicion(p_ccurpnino varchar, p_dfechamedicion timestamp)
returns table (CURPNino varchar, Peso numeric, Talla numeric, FechaMedicion timestamp, Observaciones varchar,
               Acciones varchar, TipoPeso integer, TipoTalla integer, PC numeric)
language sql stable as $$
  select t.CURPNino, t.Peso, t.Talla, t.FechaMedicion, t.Observaciones, t.Acciones, t.TipoPeso, t.TipoTalla, t.PC
  from ninostallapeso t where t.CURPNino = p_ccurpnino and t.FechaMedicion::date = p_dfechamedicion::date;
$$;

-- SEARCH_NINO_TALLA_PESO_X_CURP_EVALUACION_OMS_2006: the measurements with the evaluations' names.
create or replace function usp_readevaluacioncatpesotallaomspeso(p_ccurpnino varchar)
returns table (CURPNino varchar, Peso numeric, Talla numeric, FechaMedicion timestamp, Observaciones varchar,
               Acciones varchar, TipoPeso integer, TipoTalla integer, DescripcionPeso varchar,
               DescripcionTalla varchar, PC numeric)
language sql stable as $$
  select t.CURPNino, t.Peso, t.Talla, t.FechaMedicion, t.Observaciones, t.Acciones, t.TipoPeso, t.TipoTalla,
         ip.Descripcion, it.Descripcion, t.PC
  from ninostallapeso t
  left join catindpeso ip on ip.CveIndPeso = t.TipoPeso
  left join catindtalla it on it.CveIndTalla = t.TipoTalla
  where t.CURPNino = p_ccurpnino order by t.FechaMedicion;
$$;

-- SEARCH_REPORTE_CONTROL_PESO: the child's measurements with its age at each (years and months).
create or replace function usp_readninotallapesonino(p_ccurpnino varchar)
returns table (FECHA_M timestamp, FECHA_N timestamp, EDAD varchar, MESES varchar, PESO numeric, TALLA numeric,
               IMC numeric, PC numeric, EVAL_P varchar, EVAL_T varchar, ACCIONES varchar)
language sql stable as $$
  select t.FechaMedicion, n.FechaNacimiento,
         extract(year from age(t.FechaMedicion::date, n.FechaNacimiento::date))::integer::varchar,
         extract(month from age(t.FechaMedicion::date, n.FechaNacimiento::date))::integer::varchar,
         t.Peso, t.Talla, pt_imc(t.Peso, t.Talla), t.PC, ip.Descripcion, it.Descripcion, t.Acciones
  from ninostallapeso t join ninos n on n.CURPNino = t.CURPNino
  left join catindpeso ip on ip.CveIndPeso = t.TipoPeso
  left join catindtalla it on it.CveIndTalla = t.TipoTalla
  where t.CURPNino = p_ccurpnino order by t.FechaMedicion;
$$;

-- SEARCH_NINO_TALLA_PESO_POR_MES: the children enrolled in the month with their last measurement
-- up to its end and the date the next one is due.
create or replace function usp_readninosbymes(p_cmes varchar, p_diniciomes timestamp, p_dfinmes timestamp)
returns table (CURPNINO varchar, NOMBRE varchar, SALA varchar, FEC_UM timestamp, FEC_P timestamp, PESO_MA numeric,
               TALLA_MA numeric, IMC numeric, PC_MA numeric)
language sql stable as $$
  select n.CURPNino, sala_nombre_nino(n.CURPNino), ns.Descripcion, u.FechaMedicion,
         coalesce(u.FechaMedicion, n.FechaInscripcion) + interval '1 month', u.Peso, u.Talla, pt_imc(u.Peso, u.Talla), u.PC
  from ninos n
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(n.CURPNino, coalesce(nullif(trim(p_cmes), ''), to_char(p_dfinmes, 'YYYYMM')))
  left join lateral (select t.FechaMedicion, t.Peso, t.Talla, t.PC from ninostallapeso t
                      where t.CURPNino = n.CURPNino and t.FechaMedicion::date <= p_dfinmes::date
                      order by t.FechaMedicion desc limit 1) u on true
  where n.FechaInscripcion::date <= p_dfinmes::date
    and not exists (select 1 from bajas b where b.CURPNino = n.CURPNino and b.FechaBaja::date < p_diniciomes::date
                      and (b.FechaReingreso is null or b.FechaReingreso::date > p_dfinmes::date))
  order by 3, 2;
$$;

-- ===================== Alarms and reports =====================
-- SEARCH_ALARMA_PESO_TALLA: enrolled children whose measurement is due (the last one is a month
-- old, or none yet).
create or replace function usp_readalarmapesoytalla2()
returns table (CURPNino varchar, NombreNino varchar, Sala varchar, Peso varchar, Talla varchar, FEC_UM timestamp)
language sql stable as $$
  select p.curp, sala_nombre_nino(p.curp), p.sala, p.peso::varchar, p.talla::varchar, p.fec_um
  from pt_programacion() p where p.fec_p::date <= current_date order by p.sala, 2;
$$;

-- SEARCH_RELACION_MEN_MEDICION: the measurements due by the end of this month.
create or replace function usp_readalarmaptrepm()
returns table (NombreNino varchar, Sala varchar, FechaUltimaMedicion timestamp, FechaProgramada timestamp,
               Peso numeric, Talla numeric, Imc numeric)
language sql stable as $$
  select sala_nombre_nino(p.curp), p.sala, p.fec_um, p.fec_p, p.peso, p.talla, pt_imc(p.peso, p.talla)
  from pt_programacion() p
  where p.fec_p::date <= (date_trunc('month', current_date) + interval '1 month' - interval '1 day')::date
  order by p.sala, 1;
$$;

-- SEARCH_RELACION_SEMANAL: the altered measurements between two days.
create or replace function pt_alterados(p_ini timestamp, p_fin timestamp)
returns table (curp varchar, fecha timestamp, peso numeric, talla numeric, tipopeso integer, tipotalla integer,
               acciones varchar)
language sql stable as $$
  select t.CURPNino, t.FechaMedicion, t.Peso, t.Talla, t.TipoPeso, t.TipoTalla, t.Acciones from ninostallapeso t
  where t.FechaMedicion::date between p_ini::date and p_fin::date
    and (pt_alterado_peso(t.TipoPeso) or pt_alterado_talla(t.TipoTalla));
$$;

create or replace function usp_readalarmaptreps(p_dfechainicial timestamp, p_dfechafinal timestamp)
returns table (NombreNino varchar, Sala varchar, Peso numeric, Talla numeric, Imc numeric, TallaPeso integer,
               TipoTalla integer, AccionesP varchar, AccionesT varchar, Mayor2A boolean)
language sql stable as $$
  select sala_nombre_nino(b.curp), ns.Descripcion, b.peso, b.talla, pt_imc(b.peso, b.talla), b.tipopeso, b.tipotalla,
         case when pt_alterado_peso(b.tipopeso) then b.acciones end,
         case when pt_alterado_talla(b.tipotalla) and not pt_alterado_peso(b.tipopeso) then b.acciones end,
         age(b.fecha::date, n.FechaNacimiento::date) >= interval '2 years'
  from pt_alterados(p_dfechainicial, p_dfechafinal) b
  join ninos n on n.CURPNino = b.curp
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(b.curp, to_char(b.fecha, 'YYYYMM'))
  order by 2, 1;
$$;

-- REPORTE_ALTERACION_PESO: the altered measurements between two days, with the birth weight.
create or replace function usp_readalteracionpeso(p_dfechainicial timestamp, p_dfechafinal timestamp, p_cmesingreso varchar)
returns table (NombreNino varchar, Sala varchar, PesoPerinatal numeric, Talla numeric, Peso numeric,
               FechaMedicion timestamp, TipoTalla integer, TallaPeso integer)
language sql stable as $$
  select sala_nombre_nino(b.curp), ns.Descripcion, e.PesoPerinatal, b.talla, b.peso, b.fecha, b.tipotalla, b.tipopeso
  from pt_alterados(p_dfechainicial, p_dfechafinal) b
  left join examenmedico e on e.CURPNino = b.curp
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(b.curp, coalesce(nullif(trim(p_cmesingreso), ''), to_char(b.fecha, 'YYYYMM')))
  order by 2, 1, b.fecha;
$$;

-- SEARCH_REL_MENSUAL_REVALORACION: the verdicts asking for a new assessment in that month.
create or replace function usp_readrelmenrevaloracionmed(p_dfec_prog timestamp)
returns table (NombreNino varchar, Sala varchar, FechaProgramada timestamp) language sql stable as $$
  select sala_nombre_nino(d.CURPNino), ns.Descripcion, d.FechaRevaloracion
  from dictamenmedico d
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(d.CURPNino, to_char(d.FechaRevaloracion, 'YYYYMM'))
  where d.RequiereRevaloracion and date_trunc('month', d.FechaRevaloracion) = date_trunc('month', p_dfec_prog)
  order by d.FechaRevaloracion, 1;
$$;

-- ===================== WHO tables =====================
create or replace function usp_readcatpesooms(p_cgenero varchar, p_ctipomedicion varchar)
returns table (fMedida real, cGenero varchar, cTipoTabla varchar, fEmaciacionSevera real, fEmaciacion real,
               fNormal real, fIdeal real, fNormalCPRS real, fSobrepeso real, fObesidad real)
language sql stable as $$
  select p.Medida, p.Genero, p.TipoTabla, p.EmaciacionSevera, p.Emaciacion, p.Normal, p.Ideal, p.NormalCPRS,
         p.Sobrepeso, p.Obesidad
  from catpesooms p where p.Genero = p_cgenero and p.TipoTabla = p_ctipomedicion order by p.Medida;
$$;

create or replace function usp_readcattallaoms(p_cgenero varchar)
returns table (iEdad smallint, cGenero varchar, cUnidadTiempo varchar, fTallaBajaSevera real, fTallaBaja real,
               fNormal real, fIdeal real, fNormalI real, fNormalII real, fAlta real)
language sql stable as $$
  select t.Edad, t.Genero, t.UnidadTiempo, t.TallaBajaSevera, t.TallaBaja, t.Normal, t.Ideal, t.NormalI, t.NormalII, t.Alta
  from cattallaoms t where t.Genero = p_cgenero order by t.UnidadTiempo, t.Edad;
$$;

-- ===================== Medical verdicts =====================
create or replace function usp_createdictamenmedico(p_scurpnino varchar, p_dfecharevisionmedica timestamp,
  p_icveindtalla smallint, p_icveindpeso smallint, p_cobservacion varchar, p_brequiererevaloracion boolean,
  p_dfecharevaloracion timestamp)
returns void language sql as $$
  insert into dictamenmedico (CURPNino, FechaRevisionMedica, CveIndTalla, CveIndPeso, Observaciones,
                              RequiereRevaloracion, FechaRevaloracion, bEnviar)
  values (p_scurpnino, p_dfecharevisionmedica, p_icveindtalla, p_icveindpeso, p_cobservacion,
          p_brequiererevaloracion, p_dfecharevaloracion, true);
$$;

-- EXISTE_REGISTRO_MENOR_DIA_DIC_MEDICO: the child's verdicts of that day (one a day).
create or replace function usp_readdictamenmedicoexistedia(p_scurpnino varchar, p_dfecharevisionmedica timestamp)
returns bigint language sql stable as $$
  select count(*) from dictamenmedico d
  where d.CURPNino = p_scurpnino and d.FechaRevisionMedica::date = p_dfecharevisionmedica::date;
$$;

-- GET_DIC_MEDICO_MENOR_FECHA: the child's verdict of that day.
create or replace function usp_readdictamenmedicocurpfecrevision(p_scurpnino varchar, p_dfecharevisionmedica timestamp)
returns table (CURPNino varchar, FechaRevisionMedica timestamp, CveIndTalla smallint, CveIndPeso smallint,
               Observaciones varchar, RequiereRevaloracion boolean, FechaRevaloracion timestamp)
language sql stable as $$
  select d.CURPNino, d.FechaRevisionMedica, d.CveIndTalla, d.CveIndPeso, d.Observaciones, d.RequiereRevaloracion,
         d.FechaRevaloracion
  from dictamenmedico d
  where d.CURPNino = p_scurpnino and d.FechaRevisionMedica::date = p_dfecharevisionmedica::date;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncninostallapeso()
returns table (CURPNino varchar, Peso numeric, Talla numeric, FechaMedicion timestamp, Observaciones varchar,
               Acciones varchar, TipoPeso integer, TipoTalla integer, CveIndPeso smallint, CveIndTalla smallint,
               PC numeric)
language sql stable as $$
  select t.CURPNino, t.Peso, t.Talla, t.FechaMedicion, t.Observaciones, t.Acciones, t.TipoPeso, t.TipoTalla,
         t.CveIndPeso, t.CveIndTalla, t.PC
  from ninostallapeso t where t.bEnviar order by t.CURPNino, t.FechaMedicion;
$$;

create or replace function usp_updatesyncninostallapeso(p_curpnino varchar, p_fechamedicion timestamp)
returns void language sql as $$
  update ninostallapeso set bEnviar = false where CURPNino = trim(p_curpnino) and FechaMedicion = p_fechamedicion;
$$;

create or replace function usp_readsyncdictamenmedico()
returns table (CURPNino varchar, FechaRevisionMedica timestamp, CveIndTalla smallint, CveIndPeso smallint,
               Observaciones varchar, RequiereRevaloracion boolean, dFechaRevaloracion timestamp)
language sql stable as $$
  select d.CURPNino, d.FechaRevisionMedica, d.CveIndTalla, d.CveIndPeso, d.Observaciones, d.RequiereRevaloracion,
         d.FechaRevaloracion
  from dictamenmedico d where d.bEnviar order by d.CURPNino, d.FechaRevisionMedica;
$$;
