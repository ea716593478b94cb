-- Development evaluation (EvD): the schedule of each child's evaluations, their capture (on time,
-- late, advanced), deletion, month close, the room changes of the month close, the reports and
-- alarms, and the sync of these tables.
-- DAOs: EvDEstatusExamenDao.2.cs, EvDProgramacionNinoExamenDao.2.cs, EvDRespuestaDao.2.cs,
-- EvDRespuestaExamenDao.2.cs, EvDTipoEvaluacionDao.2.cs, EvDesarrollo/*.2.cs.
-- The catalogues (types, statuses, answers, exams, areas, questions) ship in 01_data.sql.
-- An exam belongs to a room (tbl_evdexamen.cCveNumeroSala) and covers the ages iMesInicial to
-- iMesFinal (months). A child in a room with an exam gets three evaluations of it: 1 initial (the
-- month from the schedule date), 3 final (the last month before the child outgrows the exam's
-- age range) and, when the stay is long enough, 2 intermediate (the month halfway); type 6 is an
-- advanced (maturity) evaluation, applied before its period. The preschool and special rooms
-- (111-115) get none.
-- lAplicado of a scheduled evaluation: 0 pending, 2 captured (still editable), 1 closed (the month
-- was closed, or it was recorded as not captured with a status), 3 deleted (with its reason; the
-- delete schedules it again), 4 cancelled (child withdrawn, moved on to continuity, or left the
-- room).
-- Scores: an answer's nValorRespuesta are its points; an area's percentage is its points over the
-- questions answered times the highest answer value.

-- ===================== Helpers =====================
-- The exam of a room for a child of that birth date today: the one whose age range holds the
-- child, else the room's first.
create or replace function evd_examen_sala(p_sala varchar, p_fnac timestamp)
returns varchar language sql stable as $$
  select e.cCveExamen from tbl_evdexamen e
  where e.cCveNumeroSala = p_sala
  order by case when sala_edad(p_fnac, localtimestamp, 'M') between coalesce(e.iMesInicial, 0) and coalesce(e.iMesFinal, 999)
                then 0 else 1 end, e.cCveExamen
  limit 1;
$$;

-- Exam key and description as the screens show it.
create or replace function evd_examen_texto(p_examen varchar)
returns varchar language sql stable as $$
  select trim(concat_ws(' - ', e.cCveExamen, nullif(trim(e.cDsExamen), '')))::varchar from tbl_evdexamen e where e.cCveExamen = p_examen;
$$;

-- Age at a date as "N años M meses".
create or replace function evd_edad_texto(p_fnac timestamp, p_fecha timestamp)
returns varchar language sql immutable as $$
  select case when p_fnac is null or p_fecha is null then '' else
    extract(year from age(p_fecha::date, p_fnac::date))::integer || ' años ' ||
    extract(month from age(p_fecha::date, p_fnac::date))::integer || ' meses' end::varchar;
$$;

-- The next consecutive number of an evaluation of a child, exam and type.
create or replace function evd_siguiente(p_examen varchar, p_curp varchar, p_tipo smallint)
returns smallint language sql stable as $$
  select (coalesce(max(p.iConsecutivo), 0) + 1)::smallint from tbl_evdprogramacionninoexamen p
  where p.cCveExamen = p_examen and p.cCURPNino = p_curp and p.iCveTipoEvaluacion = p_tipo;
$$;

create or replace function evd_agenda(p_examen varchar, p_curp varchar, p_tipo smallint, p_del timestamp, p_al timestamp, p_sala varchar)
returns void language sql as $$
  insert into tbl_evdprogramacionninoexamen (iConsecutivo, cCveExamen, cCURPNino, iCveTipoEvaluacion, dProgramadoDel, dProgramadoAl,
    dFechaAplicacion, cCveEstatus, lAplicado, cObservacion, cObservacionEliminada, cCveNumeroSala, bEnviar)
  values (evd_siguiente(p_examen, p_curp, p_tipo), p_examen, p_curp, p_tipo, p_del, p_al, null, null, 0, null, null, p_sala, true);
$$;

-- Schedules the evaluations of an enrolled child's current room, unless that room's exam is
-- already scheduled for the child (deleted or cancelled rows aside).
create or replace function evd_programa_nino(p_curp varchar)
returns void language plpgsql as $$
declare
  v_sala varchar; v_examen varchar; v_fnac timestamp; v_mesfin smallint; v_mes varchar;
  v_ini date; v_fin_al date; v_fin_del date; v_mid date;
begin
  select n.FechaNacimiento into v_fnac from ninos n where n.CURPNino = p_curp and n.CveEstatus = 3;
  if not found then return; end if;
  select sn.CveNumeroSala, sn.MesIngreso into v_sala, v_mes from salasnino sn
  where sn.CURPNino = p_curp order by sn.MesIngreso desc, sn.FechaRegistro desc nulls last limit 1;
  if v_sala is null or v_sala in ('111', '112', '113', '114', '115') then return; end if;
  v_examen := evd_examen_sala(v_sala, v_fnac);
  if v_examen is null then return; end if;
  if exists (select 1 from tbl_evdprogramacionninoexamen p where p.cCURPNino = p_curp and p.cCveExamen = v_examen
               and coalesce(p.lAplicado, 0) not in (3, 4)) then return; end if;
  select e.iMesFinal into v_mesfin from tbl_evdexamen e where e.cCveExamen = v_examen;
  v_ini := greatest(current_date, coalesce(to_date(v_mes || '01', 'YYYYMMDD'), current_date));
  v_fin_al := case when v_mesfin is null or v_fnac is null then (v_ini + interval '12 months' - interval '1 day')::date
                   else (v_fnac::date + make_interval(months => v_mesfin + 1) - interval '1 day')::date end;
  v_fin_del := (v_fin_al - interval '1 month' + interval '1 day')::date;
  perform evd_agenda(v_examen, p_curp, 1::smallint, v_ini::timestamp, (v_ini + interval '1 month' - interval '1 day')::timestamp, v_sala);
  if v_fin_del > (v_ini + interval '2 months')::date then
    v_mid := v_ini + (v_fin_del - v_ini) / 2;
    perform evd_agenda(v_examen, p_curp, 2::smallint, v_mid::timestamp, (v_mid + interval '1 month' - interval '1 day')::timestamp, v_sala);
  end if;
  if v_fin_al > (v_ini + interval '1 month')::date then
    perform evd_agenda(v_examen, p_curp, 3::smallint, v_fin_del::timestamp, v_fin_al::timestamp, v_sala);
  end if;
end;
$$;

-- The questions of one scheduled evaluation with the child's active answers (capture screens).
create or replace function evd_captura(p_consecutivo smallint, p_examen varchar, p_curp varchar, p_tipo smallint)
returns table (iConsecutivo smallint, cCURPNino varchar, iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar, cCveExamen varchar,
               cConcatenado varchar, cCveNumeroSala varchar, cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar,
               cRespuesta varchar, cObservaciones varchar, cCveRespuesta varchar)
language sql stable as $$
  select p.iConsecutivo, p.cCURPNino, p.iCveTipoEvaluacion, t.cDsTipoEvaluacion, p.cCveExamen, evd_examen_texto(p.cCveExamen),
         coalesce(p.cCveNumeroSala, e.cCveNumeroSala), a.cDsArea, q.cCvePregunta, q.cDsPregunta, r.cDsRespuesta, x.cObservacion,
         x.cCveRespuesta
  from tbl_evdprogramacionninoexamen p
  join tbl_evdexamen e on e.cCveExamen = p.cCveExamen
  join tbl_evdpregunta q on q.cCveExamen = p.cCveExamen
  left join tbl_evdarea a on a.cCveArea = q.cCveArea
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  left join tbl_evdrespuestaexamen x on x.iConsecutivo = p.iConsecutivo and x.cCveExamen = p.cCveExamen and x.cCURPNino = p.cCURPNino
        and x.iCveTipoEvaluacion = p.iCveTipoEvaluacion and x.cCvePregunta = q.cCvePregunta and coalesce(x.lActivo, true)
  left join tbl_evdrespuesta r on r.cCveRespuesta = x.cCveRespuesta
  where p.iConsecutivo = p_consecutivo and p.cCveExamen = p_examen and p.cCURPNino = p_curp and p.iCveTipoEvaluacion = p_tipo
  order by q.cCveArea, q.cCvePregunta;
$$;

-- The highest answer value (the full score of a question).
create or replace function evd_valor_maximo()
returns numeric language sql stable as $$ select coalesce(max(r.nValorRespuesta), 0) from tbl_evdrespuesta r; $$;

-- Per evaluation and area: questions answered, points and percentage (applied evaluations:
-- lAplicado 1 or 2, with active answers).
create or replace function evd_puntajes()
returns table (iConsecutivo smallint, cCveExamen varchar, cCURPNino varchar, iCveTipoEvaluacion smallint, cCveArea varchar,
               iTotalPreguntas integer, nPuntos numeric, nPorcentaje numeric)
language sql stable as $$
  select x.iConsecutivo, x.cCveExamen, x.cCURPNino, x.iCveTipoEvaluacion, q.cCveArea, count(*)::integer,
         coalesce(sum(r.nValorRespuesta), 0),
         case when evd_valor_maximo() > 0 then round(coalesce(sum(r.nValorRespuesta), 0) * 100 / (count(*) * evd_valor_maximo()), 2) else 0 end
  from tbl_evdrespuestaexamen x
  join tbl_evdprogramacionninoexamen p on p.iConsecutivo = x.iConsecutivo and p.cCveExamen = x.cCveExamen
        and p.cCURPNino = x.cCURPNino and p.iCveTipoEvaluacion = x.iCveTipoEvaluacion and p.lAplicado in (1, 2)
  join tbl_evdpregunta q on q.cCveExamen = x.cCveExamen and q.cCvePregunta = x.cCvePregunta
  left join tbl_evdrespuesta r on r.cCveRespuesta = x.cCveRespuesta
  where coalesce(x.lActivo, true)
  group by x.iConsecutivo, x.cCveExamen, x.cCURPNino, x.iCveTipoEvaluacion, q.cCveArea;
$$;

-- The first day of a month given as yyyyMM, or of the month of a date text.
create or replace function evd_mes(p_texto varchar)
returns date language sql stable as $$
  select case when trim(p_texto) ~ '^[0-9]{6}$' then to_date(trim(p_texto) || '01', 'YYYYMMDD')
              else date_trunc('month', ins_fecha_texto(p_texto))::date end;
$$;

-- ===================== Catalogues =====================
create or replace function usp_readestatusexamen()
returns table (cCveEstatus varchar, cDsEstatus varchar) language sql stable as $$
  select e.cCveEstatus, e.cDsEstatus from tbl_evdestatusexamen e order by e.cCveEstatus;
$$;

create or replace function usp_readrespuesta()
returns table (cCveRespuesta varchar, cDsRespuesta varchar, nValorRespuesta numeric, cColorRespuesta varchar)
language sql stable as $$
  select r.cCveRespuesta, r.cDsRespuesta, r.nValorRespuesta, r.cColorRespuesta from tbl_evdrespuesta r order by r.nValorRespuesta desc, r.cCveRespuesta;
$$;

-- GET_RESPUESTA_EVALUACION: the key of an answer by its description.
create or replace function usp_readtbl_evdrespuesta(p_ccdsrespuesta varchar)
returns table (cCveRespuesta varchar) language sql stable as $$
  select r.cCveRespuesta from tbl_evdrespuesta r where upper(trim(r.cDsRespuesta)) = upper(trim(p_ccdsrespuesta));
$$;

-- SEARCH_REPORTE_COMPETENCIAS: the areas and questions of an exam (preschool competency report).
create or replace function usp_readevaluacionxcompetencias(p_ccveexamen varchar)
returns table (cCveExamen varchar, cDsExamen varchar, cCveArea varchar, cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar)
language sql stable as $$
  select e.cCveExamen, e.cDsExamen, q.cCveArea, a.cDsArea, q.cCvePregunta, q.cDsPregunta
  from tbl_evdexamen e join tbl_evdpregunta q on q.cCveExamen = e.cCveExamen left join tbl_evdarea a on a.cCveArea = q.cCveArea
  where e.cCveExamen = p_ccveexamen order by q.cCveArea, q.cCvePregunta;
$$;

-- SEARCH_TIPO_EVALUACION: the types of the child's applied evaluations in a room (empty: any).
create or replace function usp_readtipoevaluacioncargadatos(p_ccurpnino varchar, p_ccvenumerosala varchar default null)
returns table (iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar) language sql stable as $$
  select distinct p.iCveTipoEvaluacion, t.cDsTipoEvaluacion
  from tbl_evdprogramacionninoexamen p
  left join tbl_evdexamen e on e.cCveExamen = p.cCveExamen
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where p.cCURPNino = p_ccurpnino and p.lAplicado in (1, 2)
    and (coalesce(trim(p_ccvenumerosala), '') = '' or coalesce(p.cCveNumeroSala, e.cCveNumeroSala) = trim(p_ccvenumerosala))
  order by p.iCveTipoEvaluacion;
$$;

-- ===================== Scheduling =====================
-- CREATE_EJECUTA_PROGRAMACION (month close, no CURP: every enrolled child) and
-- CREATE_EJECUTA_PROGRAMACION_X_CURP (enrolment: one child).
create or replace function usp_createprogramacionninoexamenprogramaevaluacion(p_ccurpnino_ins varchar default null)
returns void language plpgsql as $$
declare r record;
begin
  for r in select n.CURPNino from ninos n where n.CveEstatus = 3
             and (coalesce(trim(p_ccurpnino_ins), '') = '' or n.CURPNino = trim(p_ccurpnino_ins)) loop
    perform evd_programa_nino(r.CURPNino);
  end loop;
end;
$$;

-- CREATE_EJECUTA_PROGRAMACION_X_CURP_SALA_ANT: a child back in the unit (or moved) with a previous
-- room: the pending evaluations of other rooms' exams are cancelled and the current room's
-- scheduled.
create or replace function usp_createprogninoexamenprogramaevaluacionsalaant(p_ccurpnino_ins varchar, p_csalaanterior varchar default null)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen p set lAplicado = 4, bEnviar = true
  where p.cCURPNino = trim(p_ccurpnino_ins) and coalesce(p.lAplicado, 0) = 0
    and coalesce(p.cCveNumeroSala, (select e.cCveNumeroSala from tbl_evdexamen e where e.cCveExamen = p.cCveExamen))
        is distinct from sala_actual_nino(trim(p_ccurpnino_ins));
  select evd_programa_nino(trim(p_ccurpnino_ins));
$$;

-- CREATE_PROGRAMACION_NINO_EXAMEN: one evaluation scheduled again (after a delete); the dates come
-- as text in the thread's culture (es-MX: dd/MM/yyyy and the time).
create or replace function usp_createevdprogramacionninoexamenevaluacion(p_ccveexamen varchar, p_ccurpnino varchar,
  p_cprogramadodel varchar, p_cprogramadoal varchar, p_icvetipoevaluacion smallint)
returns void language sql as $$
  select evd_agenda(p_ccveexamen, p_ccurpnino, p_icvetipoevaluacion, ins_fecha_texto(p_cprogramadodel)::timestamp,
                    ins_fecha_texto(p_cprogramadoal)::timestamp,
                    (select e.cCveNumeroSala from tbl_evdexamen e where e.cCveExamen = p_ccveexamen));
$$;

-- UPDATE_CANCELA_EVALUACION_X_NINO_BAJA: the pending evaluations of children no longer enrolled.
create or replace function usp_updateevdcancelaprogramacionxbaja()
returns void language sql as $$
  update tbl_evdprogramacionninoexamen p set lAplicado = 4, bEnviar = true
  where coalesce(p.lAplicado, 0) = 0
    and not exists (select 1 from ninos n where n.CURPNino = p.cCURPNino and n.CveEstatus = 3);
$$;

-- UPDATE_CANCELA_EVALUACION_POR_CONTINUIDAD: the pending evaluations of a child moving on to
-- continuity of service.
create or replace function usp_cancelaevdporcontinuidad(curpnino varchar)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen set lAplicado = 4, bEnviar = true
  where cCURPNino = trim(curpnino) and coalesce(lAplicado, 0) = 0;
$$;

-- ===================== Capture =====================
-- SEARCH_DATOS_CAPTURA_EVALUACION: the child's evaluation due today (pending or captured), the
-- earliest.
create or replace function usp_readcapturaevaluacion(p_ccurpnino varchar)
returns table (iConsecutivo smallint, cCURPNino varchar, iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar, cCveExamen varchar,
               cConcatenado varchar, cCveNumeroSala varchar, cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar,
               cRespuesta varchar, cObservaciones varchar, cCveRespuesta varchar)
language sql stable as $$
  select c.* from (
    select p.* from tbl_evdprogramacionninoexamen p
    where p.cCURPNino = trim(p_ccurpnino) and p.lAplicado in (0, 2)
      and p.dProgramadoDel::date <= current_date and p.dProgramadoAl::date >= current_date
    order by p.dProgramadoDel, p.iCveTipoEvaluacion limit 1) p
  cross join lateral evd_captura(p.iConsecutivo, p.cCveExamen, p.cCURPNino, p.iCveTipoEvaluacion) c;
$$;

-- SEARCH_DATOS_CAPTURA_EVALUACION_ATRASADAS: the child's earliest evaluation whose period has
-- passed without capture, of the month given (yyyyMM or a date) or before.
create or replace function usp_readcapturaevaluacionatrasadas(p_ccurpnino varchar, p_cfecha varchar default null)
returns table (iConsecutivo smallint, cCURPNino varchar, iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar, cCveExamen varchar,
               cConcatenado varchar, cCveNumeroSala varchar, cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar,
               cRespuesta varchar, cObservaciones varchar, cCveRespuesta varchar)
language sql stable as $$
  select c.* from (
    select p.* from tbl_evdprogramacionninoexamen p
    where p.cCURPNino = trim(p_ccurpnino) and coalesce(p.lAplicado, 0) = 0 and p.dProgramadoAl::date < current_date
      and (coalesce(trim(p_cfecha), '') = '' or p.dProgramadoDel::date < (evd_mes(p_cfecha) + interval '1 month')::date)
    order by p.dProgramadoDel, p.iCveTipoEvaluacion limit 1) p
  cross join lateral evd_captura(p.iConsecutivo, p.cCveExamen, p.cCURPNino, p.iCveTipoEvaluacion) c;
$$;

-- SEARCH_DATOS_CAPTURA_EVALUACION_ADELANTADA: with nothing due, the child's next pending
-- evaluation (its capture makes it an advanced one).
create or replace function usp_readcapturaevaluacioncambiodesala(p_ccurpnino varchar)
returns table (iConsecutivo smallint, cCURPNino varchar, iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar, cCveExamen varchar,
               cConcatenado varchar, cCveNumeroSala varchar, cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar,
               cRespuesta varchar, cObservaciones varchar, cCveRespuesta varchar)
language sql stable as $$
  select c.* from (
    select p.* from tbl_evdprogramacionninoexamen p
    where p.cCURPNino = trim(p_ccurpnino) and coalesce(p.lAplicado, 0) = 0 and p.dProgramadoDel::date > current_date
    order by p.dProgramadoDel, p.iCveTipoEvaluacion limit 1) p
  cross join lateral evd_captura(p.iConsecutivo, p.cCveExamen, p.cCURPNino, p.iCveTipoEvaluacion) c;
$$;

-- SEARCH_DATOS_CAPTURA_EVALUACION_X_TIPO_EVALUACION: one evaluation by its keys (no room column).
create or replace function usp_readcapturaevaluacionxtipoevaluacion(p_iconsecutivo smallint, p_ccurpnino varchar,
  p_icvetipoevaluacion smallint, p_ccveexamen varchar)
returns table (iConsecutivo smallint, cCURPNino varchar, iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar, cCveExamen varchar,
               cConcatenado varchar, cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar,
               cRespuesta varchar, cObservaciones varchar, cCveRespuesta varchar)
language sql stable as $$
  select c.iConsecutivo, c.cCURPNino, c.iCveTipoEvaluacion, c.cDsTipoEvaluacion, c.cCveExamen, c.cConcatenado, c.cDsArea,
         c.cCvePregunta, c.cDsPregunta, c.cRespuesta, c.cObservaciones, c.cCveRespuesta
  from evd_captura(p_iconsecutivo, p_ccveexamen, trim(p_ccurpnino), p_icvetipoevaluacion) c;
$$;

-- SEARCH_DATOS_EVALUACIONES_EMPALMADAS: the child's evaluations due today when more than one is.
create or replace function usp_readevaluacionesempalmadas(p_ccurpnino varchar)
returns table (iConsecutivo smallint, cCURPNino varchar, iCveTipoEvaluacion smallint, dProgramadoDel timestamp, dProgramadoAl timestamp,
               cDsTipoEvaluacion varchar, cCveExamen varchar, cConcatenado varchar)
language sql stable as $$
  with d as (
    select p.* from tbl_evdprogramacionninoexamen p
    where p.cCURPNino = trim(p_ccurpnino) and coalesce(p.lAplicado, 0) = 0
      and p.dProgramadoDel::date <= current_date and p.dProgramadoAl::date >= current_date)
  select d.iConsecutivo, d.cCURPNino, d.iCveTipoEvaluacion, d.dProgramadoDel, d.dProgramadoAl, t.cDsTipoEvaluacion, d.cCveExamen,
         evd_examen_texto(d.cCveExamen)
  from d left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = d.iCveTipoEvaluacion
  where (select count(*) from d) > 1
  order by d.dProgramadoDel, d.iCveTipoEvaluacion;
$$;

-- GET_PROGRAMACION_NINO_EXAMEN_APLICADO: the state of one evaluation (2: captured, edit answers).
create or replace function usp_readevdprogramacionninoexamenlaplicado(p_iconsecutivo smallint, p_ccveexamen varchar,
  p_ccurpnino varchar, p_icvetipoevaluacion smallint)
returns table (lAplicado smallint) language sql stable as $$
  select coalesce(p.lAplicado, 0)::smallint from tbl_evdprogramacionninoexamen p
  where p.iConsecutivo = p_iconsecutivo and p.cCveExamen = p_ccveexamen and p.cCURPNino = trim(p_ccurpnino)
    and p.iCveTipoEvaluacion = p_icvetipoevaluacion;
$$;

-- INSERT_RESPUESTA_EXAMEN: one answer. The answers of an advanced capture come with the type the
-- evaluation had before UPDATE_EVALAUCION_ADELANTADA_MENOR made it type 6 (and with its new
-- consecutive number): they are kept under the evaluation they answer.
create or replace function usp_createrespuestaexamencapturaevaluacion(p_iconsecutivo smallint, p_ccveexamen varchar, p_ccurpnino varchar,
  p_ccvepregunta varchar, p_ccverespuesta varchar, p_icvetipoevaluacion smallint, p_cobservacion varchar default null,
  p_lactivo boolean default true)
returns void language plpgsql as $$
declare v_tipo smallint := p_icvetipoevaluacion;
begin
  if not exists (select 1 from tbl_evdprogramacionninoexamen p where p.iConsecutivo = p_iconsecutivo and p.cCveExamen = p_ccveexamen
                   and p.cCURPNino = trim(p_ccurpnino) and p.iCveTipoEvaluacion = p_icvetipoevaluacion)
     and exists (select 1 from tbl_evdprogramacionninoexamen p where p.iConsecutivo = p_iconsecutivo and p.cCveExamen = p_ccveexamen
                   and p.cCURPNino = trim(p_ccurpnino) and p.iCveTipoEvaluacion = 6) then
    v_tipo := 6;
  end if;
  insert into tbl_evdrespuestaexamen (iConsecutivo, cCveExamen, cCURPNino, cCvePregunta, iCveTipoEvaluacion, cCveRespuesta,
    cObservacion, lActivo, bEnviar)
  values (p_iconsecutivo, p_ccveexamen, trim(p_ccurpnino), p_ccvepregunta, v_tipo, p_ccverespuesta, p_cobservacion,
    coalesce(p_lactivo, true), true);
end;
$$;

-- UPDATE_RESPUESTA_EXAMEN_EDITABLE: an answer of a captured evaluation changed.
create or replace function usp_updaterespuestaexameneditable(p_iconsecutivo smallint, p_ccveexamen varchar, p_ccurpnino varchar,
  p_ccvepregunta varchar, p_icvetipoevaluacion smallint, p_ccverespuesta varchar, p_cobservacion varchar default null)
returns void language sql as $$
  update tbl_evdrespuestaexamen set cCveRespuesta = p_ccverespuesta, cObservacion = p_cobservacion, lActivo = true, bEnviar = true
  where iConsecutivo = p_iconsecutivo and cCveExamen = p_ccveexamen and cCURPNino = trim(p_ccurpnino)
    and cCvePregunta = p_ccvepregunta and iCveTipoEvaluacion = p_icvetipoevaluacion;
$$;

-- UPDATE_EVALAUCION_MENOR: the evaluation is captured (editable until the month closes); the
-- application date is the first capture's.
create or replace function usp_updateprogramacionninoexamencapturaevaluada(p_iconsecutivo smallint, p_ccveexamen varchar,
  p_ccurpnino varchar, p_icvetipoevaluacion smallint)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen set lAplicado = 2, dFechaAplicacion = coalesce(dFechaAplicacion, localtimestamp), bEnviar = true
  where iConsecutivo = p_iconsecutivo and cCveExamen = p_ccveexamen and cCURPNino = trim(p_ccurpnino)
    and iCveTipoEvaluacion = p_icvetipoevaluacion;
$$;

-- UPDATE_EVALAUCION_MENOR_NO_CAPTURADA: the evaluation was not applied, for the status given.
create or replace function usp_updateprogramacionninoexamencapturanoevaluada(p_iconsecutivo smallint, p_ccveexamen varchar,
  p_ccurpnino varchar, p_icvetipoevaluacion smallint, p_cobservacion varchar default null, p_ccveestatus varchar default null)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen set lAplicado = 1, cObservacion = p_cobservacion, cCveEstatus = p_ccveestatus, bEnviar = true
  where iConsecutivo = p_iconsecutivo and cCveExamen = p_ccveexamen and cCURPNino = trim(p_ccurpnino)
    and iCveTipoEvaluacion = p_icvetipoevaluacion;
$$;

-- UPDATE_EVALAUCION_ADELANTADA_MENOR: a pending evaluation of type p_icvetipoevaluacionant is
-- captured ahead of its period: it becomes an evaluation of type p_icvetipoevaluacion (6) under
-- that type's next consecutive number, which is returned.
create or replace function usp_updateprogninoexamencapturaevaluadaadelantada(p_iconsecutivo smallint, p_ccveexamen varchar,
  p_ccurpnino varchar, p_icvetipoevaluacion smallint, p_icvetipoevaluacionant smallint)
returns table (iConsecutivo smallint) language plpgsql as $$
declare v_consecutivo smallint;
begin
  v_consecutivo := evd_siguiente(p_ccveexamen, trim(p_ccurpnino), p_icvetipoevaluacion);
  update tbl_evdprogramacionninoexamen p set iCveTipoEvaluacion = p_icvetipoevaluacion, iConsecutivo = v_consecutivo,
         dFechaAplicacion = localtimestamp, bEnviar = true
  where p.iConsecutivo = p_iconsecutivo and p.cCveExamen = p_ccveexamen and p.cCURPNino = trim(p_ccurpnino)
    and p.iCveTipoEvaluacion = p_icvetipoevaluacionant;
  if found then return query select v_consecutivo; end if;
end;
$$;

-- ===================== Deletion =====================
-- UPDATE_RESPUESTA_EXAMEN_ELIMINAR: the answers of a deleted evaluation become inactive.
create or replace function usp_updaterespuestaexameneliminar(p_iconsecutivo smallint, p_ccveexamen varchar, p_ccurpnino varchar,
  p_icvetipoevaluacion smallint)
returns void language sql as $$
  update tbl_evdrespuestaexamen set lActivo = false, bEnviar = true
  where iConsecutivo = p_iconsecutivo and cCveExamen = p_ccveexamen and cCURPNino = trim(p_ccurpnino)
    and iCveTipoEvaluacion = p_icvetipoevaluacion;
$$;

-- UPDATE_ELIMINA_EVALUACION_OBSERVACION: the evaluation is deleted (lAplicado 3) with its reason.
create or replace function usp_updateprogramacionninoexameneliminaevaluacion(p_iconsecutivo smallint, p_ccveexamen varchar,
  p_ccurpnino varchar, p_icvetipoevaluacion smallint, p_sobservacioneliminada varchar default null, p_laplicado smallint default 3)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen set lAplicado = coalesce(p_laplicado, 3), cObservacionEliminada = p_sobservacioneliminada,
         bEnviar = true
  where iConsecutivo = p_iconsecutivo and cCveExamen = p_ccveexamen and cCURPNino = trim(p_ccurpnino)
    and iCveTipoEvaluacion = p_icvetipoevaluacion;
$$;

-- SEARCH_DATOS_BUSCAR_EVALUACION_ELIMINAR: the child's captured evaluations (what can be deleted).
create or replace function usp_readprogramacionninoexameneliminar(p_ccurpnino varchar)
returns table (iConsecutivo smallint, cCveExamen varchar, cCURPNino varchar, iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar,
               cCveEstatus varchar, cDescripcionExamen varchar, dProgramadoDel timestamp, dProgramadoAl timestamp, dFechaAplicacion timestamp)
language sql stable as $$
  select p.iConsecutivo, p.cCveExamen, p.cCURPNino, p.iCveTipoEvaluacion, t.cDsTipoEvaluacion, p.cCveEstatus,
         evd_examen_texto(p.cCveExamen), p.dProgramadoDel, p.dProgramadoAl, p.dFechaAplicacion
  from tbl_evdprogramacionninoexamen p left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where p.cCURPNino = trim(p_ccurpnino) and p.lAplicado in (1, 2) and p.dFechaAplicacion is not null
  order by p.dFechaAplicacion, p.iCveTipoEvaluacion;
$$;

-- SEARCH_REPORTE_EVALUACIONES_ELIMINADAS: the evaluations deleted whose period ended in the month.
create or replace function usp_evdreadevaluacioneseliminadas(anio integer, mes integer)
returns table (cCURPNino varchar, cNombreCompleto varchar, dFechaAplicacion timestamp, cDsTipoEvaluacion varchar, cObservacionEliminada varchar)
language sql stable as $$
  select p.cCURPNino, sala_nombre_nino(p.cCURPNino), p.dFechaAplicacion, t.cDsTipoEvaluacion, p.cObservacionEliminada
  from tbl_evdprogramacionninoexamen p left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where p.lAplicado = 3 and extract(year from p.dProgramadoAl) = anio and extract(month from p.dProgramadoAl) = mes
  order by 2, p.dFechaAplicacion;
$$;

-- ===================== Month close =====================
-- SEARCH_EVALUACION_NINO_CIERRE_MES: enrolled children with an evaluation whose period ended by the
-- end of the month and was neither captured nor recorded as not applied.
create or replace function usp_readevdprogramacionninoexamencierremes(p_imes smallint, p_ianio varchar)
returns table (cCURPNino varchar, cNombreMenor varchar, cDescSala varchar, cDsTipoEvaluacion varchar)
language sql stable as $$
  select p.cCURPNino, sala_nombre_nino(p.cCURPNino), ns.Descripcion, t.cDsTipoEvaluacion
  from tbl_evdprogramacionninoexamen p
  join ninos n on n.CURPNino = p.cCURPNino and n.CveEstatus = 3
  left join numerossala ns on ns.CveNumeroSala = p.cCveNumeroSala
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where coalesce(p.lAplicado, 0) = 0
    and p.dProgramadoAl::date < (make_date(trim(p_ianio)::integer, p_imes, 1) + interval '1 month')::date
  order by 2, p.dProgramadoAl;
$$;

-- UPDATE_EVALUACION_APLICADO_CIERRE_MES: the evaluations captured up to the closed month (yyyyMM)
-- can no longer be edited.
create or replace function usp_updateevdprogramacionninoexamenaplicaevaluacion(p_cmes varchar)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen set lAplicado = 1, bEnviar = true
  where lAplicado = 2 and to_char(dFechaAplicacion, 'YYYYMM') <= trim(p_cmes);
$$;

-- CREATE_EJECUTA_CAMBIOS_SALA: at the close of a month, each enrolled child whose age at the end of
-- the month fits another room of the unit than the record in force gets a record for the next
-- month in that room (same shift); the preschool and special rooms (111-115), the continuity
-- rooms, are left to CREATE_EJECUTA_CAMBIOS_SALA_CONTINUIDAD, which moves children into any room.
create or replace function evd_cambios_sala(p_imes smallint, p_ianio varchar, p_continuidad boolean)
returns void language sql as $$
  with f as (select (make_date(trim(p_ianio)::integer, p_imes, 1) + interval '1 month' - interval '1 day')::timestamp as fin),
  c as (
    select n.CURPNino, s.CveTurno, s.CveNumeroSala, s.CveNumeroUnidad, s.CveDelegacion,
           sala_por_edad(n.FechaNacimiento, f.fin, s.CveDelegacion, s.CveNumeroUnidad) as sig, f.fin
    from ninos n cross join f
    cross join lateral sala_nino_mes(n.CURPNino, to_char(f.fin, 'YYYYMM')) s
    where n.CveEstatus = 3
      and not exists (select 1 from salasnino x where x.CURPNino = n.CURPNino and x.MesIngreso = to_char(f.fin + interval '1 day', 'YYYYMM')))
  insert into salasnino (CURPNino, MesIngreso, CveTurno, CveNumeroSala, CveNumeroUnidad, CveDelegacion, FechaRegistro, bEnviar)
  select c.CURPNino, to_char(c.fin + interval '1 day', 'YYYYMM'), c.CveTurno, c.sig, c.CveNumeroUnidad, c.CveDelegacion,
         c.fin + interval '1 day', true
  from c
  where c.sig is not null and c.sig <> c.CveNumeroSala
    and (p_continuidad or c.sig not in ('111', '112', '113', '114', '115'));
$$;

create or replace function usp_createsalasninocambio(p_imes smallint, p_ianio varchar)
returns void language sql as $$ select evd_cambios_sala(p_imes, p_ianio, false); $$;

create or replace function usp_createsalasninocambiocontinuidad(p_imes smallint, p_ianio varchar)
returns void language sql as $$ select evd_cambios_sala(p_imes, p_ianio, true); $$;

-- ===================== Reports and alarms =====================
-- The five-column lists (alarms and the children to evaluate in a month).
create or replace function evd_lista(p_desde date, p_hasta date, p_estados smallint[], p_tipo smallint)
returns table (cNombreCompleto varchar, dProgramadoDel timestamp, dProgramadoAl timestamp, cDsTipoEvaluacion varchar, cExamenCompleto varchar)
language sql stable as $$
  select sala_nombre_nino(p.cCURPNino), p.dProgramadoDel, p.dProgramadoAl, t.cDsTipoEvaluacion, evd_examen_texto(p.cCveExamen)
  from tbl_evdprogramacionninoexamen p
  join ninos n on n.CURPNino = p.cCURPNino and n.CveEstatus = 3
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where coalesce(p.lAplicado, 0) = any (p_estados) and (p_tipo is null or p.iCveTipoEvaluacion = p_tipo)
    and p.dProgramadoDel::date <= p_hasta and p.dProgramadoAl::date >= p_desde
  order by p.dProgramadoDel, 1;
$$;

-- SEARCH_ALARMA_EVALUACION: the pending evaluations due today or overdue this month.
create or replace function usp_readevdprogramacionninoexamen_alerta()
returns table (cNombreCompleto varchar, dProgramadoDel timestamp, dProgramadoAl timestamp, cDsTipoEvaluacion varchar, cExamenCompleto varchar)
language sql stable as $$
  select * from evd_lista(date_trunc('month', current_date)::date, current_date, array[0]::smallint[], null);
$$;

-- SEARCH_ALARMA_EVALUACION_ADELANTADAS: the advanced evaluations (type 6) captured this month.
create or replace function usp_readevdpneadelantadas_alerta()
returns table (cNombreCompleto varchar, dProgramadoDel timestamp, dProgramadoAl timestamp, cDsTipoEvaluacion varchar, cExamenCompleto varchar)
language sql stable as $$
  select sala_nombre_nino(p.cCURPNino), p.dProgramadoDel, p.dProgramadoAl, t.cDsTipoEvaluacion, evd_examen_texto(p.cCveExamen)
  from tbl_evdprogramacionninoexamen p left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where p.iCveTipoEvaluacion = 6 and p.lAplicado in (1, 2) and date_trunc('month', p.dFechaAplicacion) = date_trunc('month', localtimestamp)
  order by p.dFechaAplicacion;
$$;

-- SEARCH_MENORES_EVALUADOS_ANIO_MES: the children's evaluations whose period falls in the month.
create or replace function usp_readmenoresaevaluarxaniomes(p_ianio integer, p_imes integer)
returns table (cNombreCompleto varchar, dProgramadoDel timestamp, dProgramadoAl timestamp, cDsTipoEvaluacion varchar, cExamenCompleto varchar)
language sql stable as $$
  select * from evd_lista(make_date(p_ianio, p_imes, 1), (make_date(p_ianio, p_imes, 1) + interval '1 month' - interval '1 day')::date,
                          array[0, 1, 2]::smallint[], null);
$$;

-- SEARCH_REPORTE_MENORES_NO_EVALUADOS: the evaluations whose period ended in the month without being
-- applied (pending, or recorded as not applied with a status).
create or replace function usp_readrptmenoresnoevaluados(p_imes varchar, p_ianio varchar)
returns table (cCURPNino varchar, cNombreCompleto varchar, cDescSala varchar, cDsTipoEvaluacion varchar,
               dProgramadoDel timestamp, dProgramadoAl timestamp)
language sql stable as $$
  select p.cCURPNino, sala_nombre_nino(p.cCURPNino), ns.Descripcion, t.cDsTipoEvaluacion, p.dProgramadoDel, p.dProgramadoAl
  from tbl_evdprogramacionninoexamen p
  left join numerossala ns on ns.CveNumeroSala = p.cCveNumeroSala
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  where (coalesce(p.lAplicado, 0) = 0 or (p.lAplicado = 1 and p.cCveEstatus is not null and p.dFechaAplicacion is null))
    and extract(month from p.dProgramadoAl) = nullif(trim(p_imes), '')::integer
    and extract(year from p.dProgramadoAl) = nullif(trim(p_ianio), '')::integer
  order by ns.Descripcion, 2;
$$;

-- The report rows of the areas of applied evaluations (report of evaluated children and the
-- calculation of one evaluation).
create or replace function evd_resumen()
returns table (cCURPNino varchar, iTotalPreguntas integer, nPuntos numeric, nPorcentaje numeric, iMaxConsecutivo integer,
               cNombre varchar, cFechaAplicacion varchar, cDsArea varchar, cDsTipoEvaluacion varchar,
               iConsecutivo smallint, cCveExamen varchar, iCveTipoEvaluacion smallint, cCveNumeroSala varchar,
               dFechaAplicacion timestamp, cCveArea varchar)
language sql stable as $$
  select s.cCURPNino, s.iTotalPreguntas, s.nPuntos, s.nPorcentaje,
         (select max(x.iConsecutivo) from tbl_evdprogramacionninoexamen x where x.cCURPNino = s.cCURPNino
            and x.cCveExamen = s.cCveExamen and x.iCveTipoEvaluacion = s.iCveTipoEvaluacion)::integer,
         sala_nombre_nino(s.cCURPNino), to_char(p.dFechaAplicacion, 'DD/MM/YYYY')::varchar, a.cDsArea, t.cDsTipoEvaluacion,
         s.iConsecutivo, s.cCveExamen, s.iCveTipoEvaluacion, coalesce(p.cCveNumeroSala, e.cCveNumeroSala), p.dFechaAplicacion, s.cCveArea
  from evd_puntajes() s
  join tbl_evdprogramacionninoexamen p on p.iConsecutivo = s.iConsecutivo and p.cCveExamen = s.cCveExamen
        and p.cCURPNino = s.cCURPNino and p.iCveTipoEvaluacion = s.iCveTipoEvaluacion
  left join tbl_evdexamen e on e.cCveExamen = s.cCveExamen
  left join tbl_evdarea a on a.cCveArea = s.cCveArea
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = s.iCveTipoEvaluacion;
$$;

-- SEARCH_REPORTE_MENORES_EVALUADOS: per child and area, the evaluations applied in the month in
-- the room (empty: all rooms).
create or replace function usp_readrptmenoresevaluados(p_ccvenumerosala varchar, p_imes integer, p_ianio integer)
returns table (cCURPNino varchar, iTotalPreguntas integer, fPuntosObtenidos numeric, fPorcentaje numeric, iMaxConsecutivo integer,
               cNombre varchar, cFechaAplicacion varchar, cDsArea varchar, cDsTipoEvaluacion varchar)
language sql stable as $$
  select r.cCURPNino, r.iTotalPreguntas, r.nPuntos, r.nPorcentaje, r.iMaxConsecutivo, r.cNombre, r.cFechaAplicacion, r.cDsArea,
         r.cDsTipoEvaluacion
  from evd_resumen() r
  where (coalesce(trim(p_ccvenumerosala), '') = '' or r.cCveNumeroSala = trim(p_ccvenumerosala))
    and extract(month from r.dFechaAplicacion) = p_imes and extract(year from r.dFechaAplicacion) = p_ianio
  order by r.cNombre, r.iCveTipoEvaluacion, r.cCveArea;
$$;

-- SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP: the areas of one applied evaluation (the calculation).
create or replace function usp_readrptmenoresevaluadosxcurp(p_iconsecutivo smallint, p_ccveexamen varchar, p_ccurpnino varchar,
  p_icvetipoevaluacion smallint)
returns table (cCURPNino varchar, iTotalPreguntas integer, fPuntosObtenidos numeric, fPorcentaje numeric, iMaxConsecutivo integer,
               cNombre varchar, cFechaAplicacion varchar, cDsArea varchar, cDsTipoEvaluacion varchar)
language sql stable as $$
  select r.cCURPNino, r.iTotalPreguntas, r.nPuntos, r.nPorcentaje, r.iMaxConsecutivo, r.cNombre, r.cFechaAplicacion, r.cDsArea,
         r.cDsTipoEvaluacion
  from evd_resumen() r
  where r.iConsecutivo = p_iconsecutivo and r.cCveExamen = p_ccveexamen and r.cCURPNino = trim(p_ccurpnino)
    and r.iCveTipoEvaluacion = p_icvetipoevaluacion
  order by r.cCveArea;
$$;

-- SEARCH_ALARMA_ESTIMULACION: the areas scored under 60 % in the evaluations applied in the month:
-- the children who need the stimulation programme.
create or replace function usp_readalarmaprogramaestimulacion(p_imes smallint, p_ianio smallint)
returns table (cCveArea varchar, iTotalPreguntas integer, fPuntosObtenidos numeric, fPorcentaje numeric, cDsArea varchar,
               cCURPNino varchar, cNombre varchar, cExamenSala varchar, dFechaAplicacion timestamp)
language sql stable as $$
  select r.cCveArea, r.iTotalPreguntas, r.nPuntos, r.nPorcentaje, r.cDsArea, r.cCURPNino, r.cNombre,
         trim(concat_ws(' - ', evd_examen_texto(r.cCveExamen), ns.Descripcion))::varchar, r.dFechaAplicacion
  from evd_resumen() r left join numerossala ns on ns.CveNumeroSala = r.cCveNumeroSala
  where r.nPorcentaje < 60 and extract(month from r.dFechaAplicacion) = p_imes and extract(year from r.dFechaAplicacion) = p_ianio
  order by r.cNombre, r.cCveArea;
$$;

-- SEARCH_DATOS_REPORTE_CAPTURA: the answers of one applied evaluation, with the child's age then.
create or replace function usp_readrptcapturaevaluacion(p_iconsecutivo smallint, p_ccveexamen varchar, p_ccurpnino varchar,
  p_icvetipoevaluacion smallint)
returns table (cDsTipoEvaluacion varchar, cCveExamen varchar, cConcatenado varchar, cCveArea varchar, cDsArea varchar, cDsPregunta varchar,
               cCveRespuesta varchar, cDsRespuesta varchar, cObservacion varchar, cFechaAplicacion varchar, cEdad varchar,
               dFechaNacimiento timestamp)
language sql stable as $$
  select t.cDsTipoEvaluacion, p.cCveExamen, evd_examen_texto(p.cCveExamen), q.cCveArea, a.cDsArea, q.cDsPregunta, x.cCveRespuesta,
         r.cDsRespuesta, x.cObservacion, to_char(p.dFechaAplicacion, 'YYYY-MM-DD')::varchar,
         evd_edad_texto(n.FechaNacimiento, p.dFechaAplicacion), n.FechaNacimiento
  from tbl_evdprogramacionninoexamen p
  join tbl_evdrespuestaexamen x on x.iConsecutivo = p.iConsecutivo and x.cCveExamen = p.cCveExamen and x.cCURPNino = p.cCURPNino
        and x.iCveTipoEvaluacion = p.iCveTipoEvaluacion and coalesce(x.lActivo, true)
  join tbl_evdpregunta q on q.cCveExamen = x.cCveExamen and q.cCvePregunta = x.cCvePregunta
  left join tbl_evdarea a on a.cCveArea = q.cCveArea
  left join tbl_evdrespuesta r on r.cCveRespuesta = x.cCveRespuesta
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  left join ninos n on n.CURPNino = p.cCURPNino
  where p.iConsecutivo = p_iconsecutivo and p.cCveExamen = p_ccveexamen and p.cCURPNino = trim(p_ccurpnino)
    and p.iCveTipoEvaluacion = p_icvetipoevaluacion
  order by q.cCveArea, q.cCvePregunta;
$$;

-- SEARCH_REPORTE_EVALUACIONES_ANTERIORES: the child's applied evaluations in a room (empty: any) of
-- a type (empty: any), with their answers.
create or replace function usp_readrptevaluacionesanteriores(p_ccurpnino varchar, p_ccvenumerosala varchar default null,
  p_icvetipoevaluacion varchar default null)
returns table (iCveTipoEvaluacion smallint, cDsTipoEvaluacion varchar, cCveExamen varchar, cConcatenado varchar, cCveArea varchar,
               cDsArea varchar, cCvePregunta varchar, cDsPregunta varchar, cCveRespuesta varchar, cDsRespuesta varchar,
               cObservacion varchar, cObservacionEstatus varchar, cFechaAplicacion varchar, cEdad varchar, iConsecutivo smallint,
               dFechaNacimiento timestamp)
language sql stable as $$
  select p.iCveTipoEvaluacion, t.cDsTipoEvaluacion, p.cCveExamen, evd_examen_texto(p.cCveExamen), q.cCveArea, a.cDsArea,
         q.cCvePregunta, q.cDsPregunta, x.cCveRespuesta, r.cDsRespuesta, x.cObservacion,
         trim(concat_ws(' ', es.cDsEstatus, p.cObservacion))::varchar, to_char(p.dFechaAplicacion, 'YYYY-MM-DD')::varchar,
         evd_edad_texto(n.FechaNacimiento, p.dFechaAplicacion), p.iConsecutivo, n.FechaNacimiento
  from tbl_evdprogramacionninoexamen p
  join tbl_evdexamen e on e.cCveExamen = p.cCveExamen
  join tbl_evdrespuestaexamen x on x.iConsecutivo = p.iConsecutivo and x.cCveExamen = p.cCveExamen and x.cCURPNino = p.cCURPNino
        and x.iCveTipoEvaluacion = p.iCveTipoEvaluacion and coalesce(x.lActivo, true)
  join tbl_evdpregunta q on q.cCveExamen = x.cCveExamen and q.cCvePregunta = x.cCvePregunta
  left join tbl_evdarea a on a.cCveArea = q.cCveArea
  left join tbl_evdrespuesta r on r.cCveRespuesta = x.cCveRespuesta
  left join tbl_evdtipoevaluacion t on t.iCveTipoEvaluacion = p.iCveTipoEvaluacion
  left join tbl_evdestatusexamen es on es.cCveEstatus = p.cCveEstatus
  left join ninos n on n.CURPNino = p.cCURPNino
  where p.cCURPNino = trim(p_ccurpnino) and p.lAplicado in (1, 2)
    and (coalesce(trim(p_ccvenumerosala), '') = '' or coalesce(p.cCveNumeroSala, e.cCveNumeroSala) = trim(p_ccvenumerosala))
    and (coalesce(trim(p_icvetipoevaluacion), '') in ('', '0') or p.iCveTipoEvaluacion = trim(p_icvetipoevaluacion)::smallint)
  order by p.dFechaAplicacion, p.iCveTipoEvaluacion, q.cCveArea, q.cCvePregunta;
$$;

-- ===================== Sync with central =====================
create or replace function usp_readsyncevdprogramacionninoexamen()
returns table (iConsecutivo smallint, cCveExamen varchar, cCURPNino varchar, dProgramadoDel timestamp, dProgramadoAl timestamp,
               dFechaAplicacion timestamp, iCveTipoEvaluacion smallint, cCveEstatus varchar, lAplicado smallint, cObservacion varchar,
               cObservacionEliminada varchar)
language sql stable as $$
  select p.iConsecutivo, p.cCveExamen, p.cCURPNino, p.dProgramadoDel, p.dProgramadoAl, p.dFechaAplicacion, p.iCveTipoEvaluacion,
         p.cCveEstatus, p.lAplicado, p.cObservacion, p.cObservacionEliminada
  from tbl_evdprogramacionninoexamen p where p.bEnviar;
$$;

create or replace function usp_updatesyncevdprogramacionninoexamen(p_consecutivo integer, p_cveexamen varchar, p_curpnino varchar,
  p_cvetipoevaluacion integer)
returns void language sql as $$
  update tbl_evdprogramacionninoexamen set bEnviar = false
  where iConsecutivo = p_consecutivo and cCveExamen = p_cveexamen and cCURPNino = p_curpnino and iCveTipoEvaluacion = p_cvetipoevaluacion;
$$;

create or replace function usp_readsyncevdrespuestaexamen()
returns table (iConsecutivo smallint, cCveExamen varchar, cCURPNino varchar, cCvePregunta varchar, cCveRespuesta varchar,
               iCveTipoEvaluacion smallint, cObservacion varchar, lActivo boolean)
language sql stable as $$
  select x.iConsecutivo, x.cCveExamen, x.cCURPNino, x.cCvePregunta, x.cCveRespuesta, x.iCveTipoEvaluacion, x.cObservacion,
         coalesce(x.lActivo, true)
  from tbl_evdrespuestaexamen x where x.bEnviar;
$$;

-- SEARCH_EVD_RESPUESTA_EXAMEN_SYNCENV: every answer (a full resend).
create or replace function usp_readsyncevdrespuestaexamenenv()
returns table (iConsecutivo smallint, cCveExamen varchar, cCURPNino varchar, cCvePregunta varchar, cCveRespuesta varchar,
               iCveTipoEvaluacion smallint, cObservacion varchar, lActivo boolean)
language sql stable as $$
  select x.iConsecutivo, x.cCveExamen, x.cCURPNino, x.cCvePregunta, x.cCveRespuesta, x.iCveTipoEvaluacion, x.cObservacion,
         coalesce(x.lActivo, true)
  from tbl_evdrespuestaexamen x;
$$;

create or replace function usp_updatesyncevdrespuestaexamen(p_consecutivo integer, p_cveexamen varchar, p_curpnino varchar,
  p_cvepregunta varchar, p_cvetipoevaluacion integer)
returns void language sql as $$
  update tbl_evdrespuestaexamen set bEnviar = false
  where iConsecutivo = p_consecutivo and cCveExamen = p_cveexamen and cCURPNino = p_curpnino and cCvePregunta = p_cvepregunta
    and iCveTipoEvaluacion = p_cvetipoevaluacion;
$$;
