-- Withdrawals (bajas: one row per child and Consecutivo; CveTipoBaja 01 definitive, 02 temporary
-- with its FechaReingreso), their checks, the report and the automatic withdrawals (age limit,
-- consecutive absences, end of the school year). DAO: BajasDao.cs.
-- Reasons (EMotivoBaja, 01_data.sql): 01 age limit, 03 consecutive absences.
-- Dates sent as text come as dd/MM/yyyy (Constants.sFormatoFechaIdiomaServidor).

-- ===================== Helpers =====================
create or replace function baj_fecha(p_texto varchar)
returns date language sql immutable as $$
  select case when coalesce(trim(p_texto), '') = '' then null
              else to_date(regexp_replace(split_part(trim(p_texto), ' ', 1), '[^0-9]', '/', 'g'), 'DD/MM/YYYY') end;
$$;

-- Withdrawal after this many consecutive absences (the absence alarm, frmAlarmaFaltas, warns from
-- 3 to 11).
create or replace function baj_faltas_limite()
returns integer language sql immutable as $$ select 12; $$;

-- Upper age limit of a catalogue room, in months (a limit in years runs to the month before the
-- next birthday).
create or replace function baj_max_meses(p_cvenumerosala varchar)
returns integer language sql stable as $$
  select case upper(left(coalesce(trim(n.UnidadEdadMaxima), 'M'), 1))
           when 'D' then n.EdadMaxima / 30
           when 'A' then n.EdadMaxima * 12 + 11
           else n.EdadMaxima end
  from numerossala n where n.CveNumeroSala = p_cvenumerosala;
$$;

-- A child has reached the unit's age limit on a day: its room that month is the unit's oldest room
-- and its age is beyond that room's range.
create or replace function baj_excede_limite(p_curp varchar, p_fecha date)
returns boolean language sql stable as $$
  select coalesce((
    select sala_edad(n.FechaNacimiento, p_fecha, ns.UnidadEdadMaxima) > ns.EdadMaxima
       and not exists (select 1 from salas s where coalesce(s.Capacidad, 0) > 0
                         and baj_max_meses(s.CveNumeroSala) > baj_max_meses(ns.CveNumeroSala))
    from ninos n join numerossala ns on ns.CveNumeroSala = rpt_sala(n.CURPNino, to_char(p_fecha, 'YYYYMM'))
    where n.CURPNino = p_curp and ns.EdadMaxima is not null), false);
$$;

-- Insured person of a DRARONO tutor type (1) or not (0).
create or replace function baj_es_draron(p_curp varchar)
returns smallint language sql stable as $$
  select coalesce((select case when rpt_tipo_tutor(a.iIdCatTipoTutor, a.bBecario) in ('B', 'D') then 1 else 0 end
                     from ninos n join asegurados a on a.NSS = n.NSS where n.CURPNino = p_curp), 0)::smallint;
$$;

-- A withdrawal the child already has since its enrolment (definitive, or temporary without return).
create or replace function baj_tiene_baja(p_curp varchar)
returns boolean language sql stable as $$
  select exists (select 1 from bajas b join ninos n on n.CURPNino = b.CURPNino
                  where b.CURPNino = p_curp and b.FechaBaja::date >= n.FechaInscripcion::date
                    and (b.CveTipoBaja = '01' or b.FechaReingreso is null));
$$;

-- Records a withdrawal with the next number of the child.
create or replace function baj_registra(p_curp varchar, p_fecha date, p_motivo varchar, p_obs varchar)
returns void language sql as $$
  insert into bajas (Consecutivo, CURPNino, FechaBaja, FechaReingreso, CveTipoBaja, CveMotivoBaja, Observaciones, bEnviar)
  select coalesce(max(b.Consecutivo), 0) + 1, p_curp, p_fecha, null, '01', p_motivo, p_obs, true
  from bajas b where b.CURPNino = p_curp;
$$;

-- The automatic withdrawals as the DAO reads them.
create or replace function baj_lista_edad(p_curp varchar, p_fecha date)
returns table (CURPNino varchar, FechaNacimiento varchar, NSS varchar, EsAseguradoDRARONO smallint,
               FechaBaja timestamp, FechaInscripcion timestamp, DescripcionMotivo varchar)
language sql stable as $$
  select n.CURPNino, to_char(n.FechaNacimiento, 'DD/MM/YYYY')::varchar, n.NSS, baj_es_draron(n.CURPNino),
         p_fecha::timestamp, n.FechaInscripcion, (select m.Descripcion from motivobaja m where m.CveMotivoBaja = '01')
  from ninos n where n.CURPNino = p_curp;
$$;

-- Age-limit withdrawals due by the end of a month: enrolled children beyond the limit then.
create or replace function baj_candidatos_edad(p_mes varchar, p_anio varchar)
returns table (curp varchar, fecha date) language sql stable as $$
  select k.curp, f.fin
  from (select (make_date(trim(p_anio)::integer, trim(p_mes)::integer, 1) + interval '1 month' - interval '1 day')::date as fin) f
  cross join lateral asi_ninos_activos(f.fin) k
  where baj_excede_limite(k.curp, f.fin) and not baj_tiene_baja(k.curp);
$$;

-- Absence withdrawals due by a day: enrolled children with the limit of consecutive absences.
create or replace function baj_candidatos_faltas(p_hasta date)
returns table (curp varchar, fecha date) language sql stable as $$
  select k.curp, asi_dia_falta_n(k.curp, p_hasta, baj_faltas_limite())
  from asi_ninos_activos(p_hasta) k
  where asi_faltas_consecutivas(k.curp, p_hasta) >= baj_faltas_limite() and not baj_tiene_baja(k.curp);
$$;

create or replace function baj_genera_faltas(p_hasta date)
returns table (CURPNino varchar, FechaBaja timestamp, FechaInscripcion timestamp) language plpgsql as $$
declare r record;
begin
  for r in select * from baj_candidatos_faltas(p_hasta) loop
    perform baj_registra(r.curp, r.fecha, '03', 'BAJA POR FALTAS CONSECUTIVAS');
    CURPNino := r.curp; FechaBaja := r.fecha;
    FechaInscripcion := (select n.FechaInscripcion from ninos n where n.CURPNino = r.curp);
    return next;
  end loop;
end;
$$;

-- ===================== Checks of the withdrawal form =====================
-- COUNT_REVISA_ULTIMA_BAJA: withdrawals on or after the (new) enrolment date.
create or replace function usp_readninobajarevisa(p_ccurpnino varchar, p_dfechabaja timestamp)
returns bigint language sql stable as $$
  select count(*) from bajas b where b.CURPNino = p_ccurpnino and b.FechaBaja::date >= p_dfechabaja::date;
$$;

-- GET_ULTIMA_BAJA: the last definitive withdrawal from the given date (the enrolment) on.
create or replace function usp_readbajaexistencia(p_curpnino varchar, p_dfechabaja timestamp)
returns table (FechaBaja timestamp) language sql stable as $$
  select b.FechaBaja from bajas b
  where b.CURPNino = p_curpnino and b.FechaBaja::date >= p_dfechabaja::date and b.CveTipoBaja = '01'
  order by b.FechaBaja desc limit 1;
$$;

-- COUNT_REVISA_BAJA_DEFINITIVA: definitive withdrawals since the current enrolment.
create or replace function usp_readbajadefinitiva(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select count(*) from bajas b join ninos n on n.CURPNino = b.CURPNino
  where b.CURPNino = p_ccurpnino and b.CveTipoBaja = '01' and b.FechaBaja::date >= n.FechaInscripcion::date;
$$;

-- COUNT_REVISA_INTERVALO_BAJA: temporary withdrawals whose interval holds the date.
create or replace function usp_readbajaintervalo(p_ccurpnino varchar, p_dfechabaja timestamp)
returns bigint language sql stable as $$
  select count(*) from bajas b
  where b.CURPNino = p_ccurpnino and b.CveTipoBaja = '02'
    and p_dfechabaja::date >= b.FechaBaja::date and (b.FechaReingreso is null or p_dfechabaja::date < b.FechaReingreso::date);
$$;

-- COUNT_ASISTENCIAS / COUNT_JUSTIFICACIONES: attendances / justifications after the date.
create or replace function usp_readasistenciacount(p_ccurpnino varchar, p_dfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from asistencias a where a.CURPNino = p_ccurpnino and a.Fecha::date > p_dfecha::date;
$$;

create or replace function usp_readjustificacionescount(p_ccurpnino varchar, p_dfecha timestamp)
returns bigint language sql stable as $$
  select count(*) from justificaciones j where j.CURPNino = p_ccurpnino and j.Fecha::date > p_dfecha::date;
$$;

-- VALIDA_BAJA_X_SALA_Y_TIPO_BAJA: the age-limit reason holds on that day.
create or replace function usp_readobtensalaninomotivobaja(ps_curpnino varchar, pd_fechabaja varchar)
returns boolean language sql stable as $$
  select baj_excede_limite(ps_curpnino, coalesce(baj_fecha(pd_fechabaja), current_date));
$$;

-- VALIDA_MOTIVO_BAJA: the reason to record: the reason given; with none, age limit (01) for a
-- child beyond the limit today.
create or replace function usp_readvalidabajaxlimiteedad(p_ccurpnino varchar, p_cmotivobajanino varchar,
  inout p_cmotivobaja varchar default null)
language sql stable as $$
  select coalesce(nullif(trim(p_cmotivobajanino), ''),
                  case when baj_excede_limite(p_ccurpnino, current_date) then '01' end)::varchar;
$$;

-- GET_CONSECUTIVO_BAJA: the child's next withdrawal number.
create or replace function usp_readbajacons(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select coalesce(max(b.Consecutivo), 0)::bigint + 1 from bajas b where b.CURPNino = p_ccurpnino;
$$;

-- COUNT_EXISTE_BAJA_POSTERIOR: withdrawals already programmed after today.
create or replace function usp_readninobaja(p_ccurpnino varchar)
returns bigint language sql stable as $$
  select count(*) from bajas b where b.CURPNino = p_ccurpnino and b.FechaBaja::date > current_date;
$$;

-- GET_MAX_FECHA_BAJA: the child's latest withdrawal date (one row, null when it has none: the request search reads it always).
create or replace function usp_readbajamax(p_ccurpnino varchar)
returns table (FechaBaja timestamp) language sql stable as $$
  select max(b.FechaBaja) from bajas b where b.CURPNino = p_ccurpnino;
$$;

-- ConsultaBajasPorPedidaDerechos: 1 when the child has a withdrawal for loss of rights.
create or replace function usp_inscripcionreadbajaporperdidadederechos(p_ccurpnino varchar)
returns integer language sql stable as $$
  select case when exists (select 1 from bajas b join motivobaja m on m.CveMotivoBaja = b.CveMotivoBaja
                            where b.CURPNino = p_ccurpnino and m.Descripcion ilike '%DERECHO%') then 1 else 0 end;
$$;

-- ===================== Writes =====================
create or replace function usp_createbaja(p_iconsecutivo integer, p_ccurpnino varchar, p_dfechabaja timestamp,
  p_ccvetipobaja varchar, p_ccvemotivobaja varchar, p_cobservaciones varchar)
returns void language sql as $$
  insert into bajas (Consecutivo, CURPNino, FechaBaja, FechaReingreso, CveTipoBaja, CveMotivoBaja, Observaciones, bEnviar)
  values (p_iconsecutivo, p_ccurpnino, p_dfechabaja, null, p_ccvetipobaja, p_ccvemotivobaja, p_cobservaciones, true);
$$;

-- A definitive withdrawal (01) keeps no return date, as usp_createbaja writes it.
create or replace function usp_updatebaja(p_iconsecutivo integer, p_dfechareingreso timestamp, p_dfechabaja timestamp,
  p_cobservaciones varchar, p_ccurpnino varchar, p_ccvetipobaja varchar, p_ccvemotivobaja varchar)
returns void language sql as $$
  update bajas set FechaReingreso = case when p_ccvetipobaja = '01' then null else p_dfechareingreso end,
                   FechaBaja = p_dfechabaja, Observaciones = p_cobservaciones,
                   CveTipoBaja = p_ccvetipobaja, CveMotivoBaja = p_ccvemotivobaja, bEnviar = true
  where Consecutivo = p_iconsecutivo and CURPNino = p_ccurpnino;
$$;

-- VERIFICA_BAJAS_TEMPORALES / APLICA_BAJAS_TEMPORALES: temporary withdrawals returning on or after
-- the date, and their change into definitive ones.
create or replace function usp_readbajacount(p_dfechareingreso timestamp, p_ccvetipobaja varchar)
returns integer language sql stable as $$
  select count(*)::integer from bajas b
  where b.CveTipoBaja = p_ccvetipobaja and b.FechaReingreso::date >= p_dfechareingreso::date;
$$;

create or replace function usp_updateaplicabajatemporal(p_ccvetipobaja varchar, p_dfechareingreso timestamp)
returns void language sql as $$
  update bajas set CveTipoBaja = '01', FechaReingreso = null, bEnviar = true
  where CveTipoBaja = p_ccvetipobaja and FechaReingreso::date >= p_dfechareingreso::date;
$$;

-- ===================== Reads and reports =====================
-- SEARCH_CONSULTA_BAJAS: the child's withdrawals, latest first; a child never withdrawn gives its
-- enrolment row alone (frmBajaRegistro fills the child's data only when there is a row).
create or replace function usp_readconsultabaja(p_ccurpnino varchar)
returns table (FechaInscripcion timestamp, DescripcionSala varchar, FechaBaja timestamp, FechaReingreso timestamp,
               DescripcionTipoBaja varchar, DescripcionMotivo varchar, CveTipoBaja varchar, CveMotivoBaja varchar,
               Observaciones varchar, FechaBajaSINDO timestamp, Consecutivo integer)
language sql stable as $$
  select n.FechaInscripcion, ns.Descripcion, b.FechaBaja, b.FechaReingreso, t.Descripcion, m.Descripcion,
         b.CveTipoBaja, b.CveMotivoBaja, b.Observaciones, a.FechaBajaSINDO, b.Consecutivo
  from ninos n left join bajas b on b.CURPNino = n.CURPNino
  left join asegurados a on a.NSS = n.NSS
  left join tipobaja t on t.CveTipoBaja = b.CveTipoBaja
  left join motivobaja m on m.CveMotivoBaja = b.CveMotivoBaja
  left join numerossala ns on ns.CveNumeroSala = coalesce(rpt_sala(n.CURPNino, to_char(b.FechaBaja, 'YYYYMM')), sala_actual_nino(n.CURPNino))
  where n.CURPNino = p_ccurpnino
  order by b.Consecutivo desc nulls last;
$$;

-- SEARCH_REPORTE_BAJAS: withdrawals between two days (dd/MM/yyyy), of one type or all.
create or replace function usp_readmuestrabaja(p_cfechabajainicio varchar, p_cfechabajafinal varchar, p_ccvetipobaja varchar)
returns table (Consecutivo integer, ApellidoPaterno varchar, ApellidoMaterno varchar, Nombre varchar, CURPNino varchar,
               FechaInscripcion timestamp, DescripcionSala varchar, FechaBaja timestamp, FechaReingreso timestamp,
               DescripcionTipoBaja varchar, DescripcionMotivo varchar)
language sql stable as $$
  select b.Consecutivo, n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre, b.CURPNino, n.FechaInscripcion, ns.Descripcion,
         b.FechaBaja, b.FechaReingreso, t.Descripcion, m.Descripcion
  from bajas b join ninos n on n.CURPNino = b.CURPNino
  left join tipobaja t on t.CveTipoBaja = b.CveTipoBaja
  left join motivobaja m on m.CveMotivoBaja = b.CveMotivoBaja
  left join numerossala ns on ns.CveNumeroSala = coalesce(rpt_sala(b.CURPNino, to_char(b.FechaBaja, 'YYYYMM')), sala_actual_nino(b.CURPNino))
  where b.FechaBaja::date between coalesce(baj_fecha(p_cfechabajainicio), '-infinity'::date)
                              and coalesce(baj_fecha(p_cfechabajafinal), 'infinity'::date)
    and (coalesce(trim(p_ccvetipobaja), '') = '' or b.CveTipoBaja = trim(p_ccvetipobaja))
  order by b.FechaBaja, n.ApellidoPaterno, n.ApellidoMaterno, n.Nombre;
$$;

-- SEARCH_BAJAS_BY_MES_ESTATUS: withdrawals of the month (yyyyMM) of the children in that status.
create or replace function usp_readbajamesest(p_cmesbaja varchar, p_ccveestatus varchar)
returns table (CURPNino varchar, Nombre varchar, FechaBaja timestamp, DescripcionMotivo varchar)
language sql stable as $$
  select b.CURPNino, sala_nombre_nino(b.CURPNino), b.FechaBaja, m.Descripcion
  from bajas b join ninos n on n.CURPNino = b.CURPNino
  left join motivobaja m on m.CveMotivoBaja = b.CveMotivoBaja
  where to_char(b.FechaBaja, 'YYYYMM') = trim(p_cmesbaja)
    and (coalesce(trim(p_ccveestatus), '') = '' or n.CveEstatus = trim(p_ccveestatus)::smallint)
  order by b.FechaBaja, 2;
$$;

-- SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES: enrolments and withdrawals of the month dated on a day
-- that is not a working day.
create or replace function usp_readmovivientodianolaborable(pi_mes varchar, pi_anio varchar)
returns table (CURPNino varchar, Nombre varchar, DescSala varchar, FechaBaja timestamp, DescMoviemiento varchar)
language sql stable as $$
  select x.curp, sala_nombre_nino(x.curp), ns.Descripcion, x.fecha, x.mov
  from (select b.CURPNino as curp, b.FechaBaja as fecha, 'BAJA'::varchar as mov from bajas b
        union all
        select n.CURPNino, n.FechaInscripcion, 'INSCRIPCION'::varchar from ninos n) x
  left join numerossala ns on ns.CveNumeroSala = rpt_sala(x.curp, to_char(x.fecha, 'YYYYMM'))
  where x.fecha is not null
    and extract(month from x.fecha) = trim(pi_mes)::integer and extract(year from x.fecha) = trim(pi_anio)::integer
    and not dnl_dia_laborable(x.fecha::date)
  order by x.fecha, 2;
$$;

-- ===================== Automatic withdrawals =====================
-- SEARCH_BAJAS_X_LIMITE_EDAD / _MES_CIERRE: the children the age limit withdraws at the end of the
-- month (a list; nothing is recorded).
create or replace function usp_readbajasxlimiteedad(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_imescierre varchar, p_ianiocierre varchar)
returns table (CURPNino varchar, FechaNacimiento varchar, NSS varchar, EsAseguradoDRARONO smallint,
               FechaBaja timestamp, FechaInscripcion timestamp, DescripcionMotivo varchar)
language sql stable as $$
  select l.* from baj_candidatos_edad(p_imescierre, p_ianiocierre) c cross join lateral baj_lista_edad(c.curp, c.fecha) l
  order by 1;
$$;

create or replace function usp_readbajasxlimiteedadmescierre(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_imescierre varchar, p_ianiocierre varchar)
returns table (CURPNino varchar, FechaNacimiento varchar, NSS varchar, EsAseguradoDRARONO smallint,
               FechaBaja timestamp, FechaInscripcion timestamp, DescripcionMotivo varchar)
language sql stable as $$
  select * from usp_readbajasxlimiteedad(p_ccvedelegacion, p_ccvenumerounidad, p_imescierre, p_ianiocierre);
$$;

-- SEARCH_BAJAS_X_LIMITE_EDAD_CIERRE (InicioBajasPorEdadCmd): records those withdrawals (reason 01,
-- dated the last day of the month) and returns them.
create or replace function usp_readbajasxlimiteedadcierre(p_ccvedelegacion varchar, p_ccvenumerounidad varchar,
  p_imescierre varchar, p_ianiocierre varchar)
returns table (CURPNino varchar, FechaNacimiento varchar, NSS varchar, EsAseguradoDRARONO smallint,
               FechaBaja timestamp, FechaInscripcion timestamp, DescripcionMotivo varchar)
language plpgsql as $$
declare r record;
begin
  for r in select * from baj_candidatos_edad(p_imescierre, p_ianiocierre) loop
    perform baj_registra(r.curp, r.fecha, '01', 'BAJA POR LIMITE DE EDAD');
    return query select * from baj_lista_edad(r.curp, r.fecha);
  end loop;
end;
$$;

-- SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS (every start): records the withdrawals for consecutive
-- absences up to yesterday (reason 03, dated the day the limit was reached) and returns them.
create or replace function usp_readprocgenerabajasporfaltas()
returns table (CURPNino varchar, FechaBaja timestamp, FechaInscripcion timestamp) language sql as $$
  select * from baj_genera_faltas(current_date - 1);
$$;

-- SEARCH_BAJAS_X_FALTAS_CIERRE: the same up to the last day of the closing month.
create or replace function usp_readprocbajasporfaltasmescierre(p_imes integer, p_ianio integer)
returns table (CURPNino varchar, FechaBaja timestamp, FechaInscripcion timestamp) language sql as $$
  select * from baj_genera_faltas(least((make_date(p_ianio, p_imes, 1) + interval '1 month' - interval '1 day')::date,
                                        current_date));
$$;

-- SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR: once the unit's school year has ended, the children beyond the
-- age limit on its last day are withdrawn then (reason 01); origin 1 start, 2 month close.
create or replace function usp_readprocgenerabajasporfincicloescolar(p_corigenejecusion smallint)
returns table (CURPNino varchar, FechaBaja timestamp, FechaInscripcion timestamp) language plpgsql as $$
declare
  v_fin date := (select max(u.FechaFinCiclo)::date from unidad u);
  r record;
begin
  if v_fin is null or v_fin > current_date then return; end if;
  for r in select k.curp from asi_ninos_activos(v_fin) k
            where baj_excede_limite(k.curp, v_fin) and not baj_tiene_baja(k.curp) loop
    perform baj_registra(r.curp, v_fin, '01', 'BAJA POR FIN DE CICLO ESCOLAR');
    CURPNino := r.curp; FechaBaja := v_fin;
    FechaInscripcion := (select n.FechaInscripcion from ninos n where n.CURPNino = r.curp);
    return next;
  end loop;
end;
$$;

-- ===================== Sync =====================
create or replace function usp_readsyncbajas()
returns table (Consecutivo integer, CURPNino varchar, FechaReingreso timestamp, FechaBaja timestamp,
               CveTipoBaja varchar, CveMotivoBaja varchar, Observaciones varchar, bEnviar boolean)
language sql stable as $$
  select b.Consecutivo, b.CURPNino, b.FechaReingreso, b.FechaBaja, b.CveTipoBaja, b.CveMotivoBaja, b.Observaciones, b.bEnviar
  from bajas b where b.bEnviar order by b.CURPNino, b.Consecutivo;
$$;

create or replace function usp_updatesyncbajas(pconsecutivo integer, pcurpnino varchar)
returns void language sql as $$
  update bajas set bEnviar = false where Consecutivo = pconsecutivo and CURPNino = pcurpnino;
$$;
