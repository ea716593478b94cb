-- The calendar of non-working days (dianolaborable; Saturdays and Sundays are never working days).
-- DAO: DiaNoLaborableDao.2.cs (with the text function dbo.fDiaLaborableDeAnio).

-- A working day: Monday to Friday and not in the calendar.
create or replace function dnl_dia_laborable(p_fecha date)
returns boolean language sql stable as $$
  select extract(isodow from p_fecha) < 6
     and not exists (select 1 from dianolaborable d where d.FechaProgramada::date = p_fecha);
$$;

-- COUNT_DIA: the calendar entries of that day.
create or replace function usp_readdianolaborablecount(dfechaprogramada timestamp)
returns bigint language sql stable as $$
  select count(*) from dianolaborable d where d.FechaProgramada::date = dfechaprogramada::date;
$$;

-- SEARCH_DIAS_NO_LABORABLES_FECHA: the calendar entries of the day's year from that day on.
create or replace function usp_readdianolaborablefecha(dfechaprogramada timestamp)
returns table (FechaProgramada timestamp, Descripcion varchar) language sql stable as $$
  select d.FechaProgramada, d.Descripcion from dianolaborable d
  where d.FechaProgramada::date >= dfechaprogramada::date
    and extract(year from d.FechaProgramada) = extract(year from dfechaprogramada)
  order by d.FechaProgramada;
$$;

-- The calendar entries between two days, both included.
create or replace function usp_readdiasnolaborablesperiodo(p_dfechainicio timestamp, p_dfechafin timestamp)
returns table (FechaProgramada timestamp) language sql stable as $$
  select d.FechaProgramada from dianolaborable d
  where d.FechaProgramada::date between p_dfechainicio::date and p_dfechafin::date
  order by d.FechaProgramada;
$$;

-- VERIFICA_DIA: true when the day is not a working day.
create or replace function usp_readvalidadianolaborable(dfechaprogramada timestamp)
returns boolean language sql stable as $$
  select not dnl_dia_laborable(dfechaprogramada::date);
$$;

-- GET_SIGUIENTE_DIA_LABORABLE: the first working day after the given one.
create or replace function usp_buscarsiguientediahabil(dfecha timestamp)
returns table (SiguienteDiaLaorable timestamp) language sql stable as $$
  select min(g.d)::timestamp
  from generate_series(dfecha::date + 1, dfecha::date + 60, interval '1 day') g(d)
  where dnl_dia_laborable(g.d::date);
$$;

-- Select dbo.fDiaLaborableDeAnio(@p_cFecha): the number of the working day the date (dd/MM/yyyy
-- text) is in its year: the working days from 1 January to the date, both included.
create or replace function fdialaborabledeanio(p_cfecha varchar)
returns integer language sql stable as $$
  with f as (select to_date(regexp_replace(trim(p_cfecha), '[^0-9]+', '/', 'g'), 'DD/MM/YYYY') as d)
  select count(*)::integer
  from f cross join lateral generate_series(date_trunc('year', f.d)::date, f.d, interval '1 day') g(d)
  where dnl_dia_laborable(g.d::date);
$$;
