/*
 * Saves edits to an existing enrollment request within one transaction. PerformOperation checks
 * the modality and makes sure the stored child's NSS matches the insured's. It then updates the
 * request, the insured person and the employer link. For status 3, it fills in month-by-month room
 * rows through ModificaSalaNino and logs any change to the enrollment date. Finally it writes the
 * child record. The helpers ExisteNinoEnSala and HayCupoSala work on the same room DTOs and shared
 * constants.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarModificarCmd : AbstractCmd
    {
        /// <summary>
        /// Subscribers receive text messages through EnviaAlertaPresentacion.
        /// </summary>
        public event Alert Alerta;
        public delegate void Alert(String sMensaje);
        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private NinoExtendedInscripcionDto ninoDto = new NinoExtendedInscripcionDto();
        private List<SalaNinoDto> listSalaNinoDto = new List<SalaNinoDto>();

        /// <summary>
        /// Stores the caller's DTO references directly. PerformOperation changes ninoDto (its
        /// enrollment date and modification number), and the caller sees those changes.
        /// </summary>
        public InscripcionAceptarModificarCmd(SolicitudDto solDto, AseguradoDto asegDto, EmpresaAseguradoDto empAseguradoDto, SalaNinoDto salNinDto, NinoExtendedInscripcionDto ninDto)
        {
            solicitudDto = solDto;
            aseguradoDto = asegDto;
            empAsegDto = empAseguradoDto;
            salaNinoDto = salNinDto;
            ninoDto = ninDto;
            this.bIsEncrypted = true;
         }

        protected override String GetName()
        {
            return "InscripcionAceptarModificarCmd";
        }

        protected override String GetArgumentString()
        {
            return "";
        }
        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Raises Alerta only when a handler is attached; with no subscriber, the message is
        /// dropped.
        /// </summary>
        private void EnviaAlertaPresentacion(String sMensaje)
        {
            if (Alerta != null)
                Alerta(sMensaje);
        }

        protected override bool PerformOperation()
        {
            bool bIsPerformed = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empAsegDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            HistorialFechaInscripcionDao histFechaInsDao = new HistorialFechaInscripcionDao(sqlConnection, sqlTransaction);
            AseguradoDto aseguradoDtoTemp = new AseguradoDto();
            NinoDto ninoDtoTemp = new NinoDto();
            EmpresaAseguradoDto empAsegDtoTemp = new EmpresaAseguradoDto();
            HistorialFechaInscripcionDto historialDto = new HistorialFechaInscripcionDto();

            // The assignment stores the validation result, and a failure returns false before any
            // database access.
            if (bIsPerformed = ValidaSolicitud())
            {
                ninoDtoTemp = ninoDao.GET_NINO_BY_CURP(ninoDto);
                if (ninoDtoTemp != null)
                {
                    // A child whose stored NSS differs from the insured's NSS stops the save
                    // before any write is made.
                    if (ninoDtoTemp.sNSS != aseguradoDto.sNSS)
                    {
                        AddValidationError("Se detecto una inconsistencia, cierre todas las ventanas e intente de nuevo modificar.");
                        return false;
                    }
                }
                else
                {
                    AddValidationError("No se pudo obtener el niño.");
                    return false;
                }
                // Each write below assigns bIsPerformed rather than combining with it. Because
                // UPDATE_NINO is always the last step reached, its result is what the method
                // returns.
                bIsPerformed = solicitudDao.UPDATE_SOLICITUD(solicitudDto);

                bIsPerformed = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);

                empAsegDtoTemp = empAsegDao.GET_EMPRESA_ASEGURADO_BY_NSS(empAsegDto);
                if (empAsegDtoTemp != null)
                    bIsPerformed = empAsegDao.UPDATE_EMPRESA_ASEGURADO(empAsegDto);
                else
                    bIsPerformed = empAsegDao.INSERT_EMPRESA_ASEGURADO(empAsegDto);


                if (solicitudDto.iCveEstatus == 3)
                {
                    ModificaSalaNino();
                }
                // The room row passed to the constructor is updated only when this flag is true.
                if (ninoDto.bEnableCboSalaInicial == true) 
                {
                  bIsPerformed = salaNinoDao.UPDATE_SALANINO(salaNinoDto);
                }
                if (solicitudDto.iCveEstatus == 3)//Si el nino fue inscrito se actualiza la fecha de inscripción
                {
                    // Re-reads the child before UPDATE_NINO runs. This means dFechaInscripcion
                    // here is still the stored previous date, and that ordering is what lets the
                    // history row capture the old value.
                    ninoDtoTemp = ninoDao.GET_NINO_BY_CURP(ninoDto);                    
                    if (ninoDtoTemp != null)
                    {
                        // Both casts require values: the stored enrollment date and the new one
                        // must be non-null for status 3.
                        DateTime fechaInscripcionAnt = (DateTime)ninoDtoTemp.dFechaInscripcion;
                        if (fechaInscripcionAnt != (DateTime)ninoDto.dFechaInscripcion)
                        {                            
                            historialDto.sCURPNino = ninoDto.sCURPNino;                            
                            historialDto.dFechaInscripcionAnterior = fechaInscripcionAnt;
                            historialDto.dFechaInscripcionNueva = (DateTime)ninoDto.dFechaInscripcion;
                            // Recorded in local time from DateTime.Now.
                            historialDto.dFechaCambio = DateTime.Now;
                            bIsPerformed = histFechaInsDao.INSERT_HISTORIAL_FECHA_INSCRIPCION(historialDto);
                        }                        
                    }
                    else
                    {
                        AddValidationError("No se pudo obtener el niño");
                        return false;
                    }
                }

                // For any status other than 3, the enrollment date is cleared on the DTO so that
                // UPDATE_NINO stores it as null.
                if (solicitudDto.iCveEstatus != 3)//Si el nino no fue inscrito se borra la fecha de inscripción
                {
                    ninoDto.dFechaInscripcion = null;
                }
                // The modification number is set to 1 on each save, not incremented.
                ninoDto.iNumeroModificacion = 1;
                bIsPerformed = ninoDao.UPDATE_NINO(ninoDto);

                

            }
            return bIsPerformed;
        }

        /// <summary>
        /// Returns true when GET_NINO_EXISTE_EN_SALA yields at least one row for salaNinoDto. It
        /// also keeps that list in listSalaNinoDto.
        /// </summary>
        private bool ExisteNinoEnSala() 
        {
            bool bIsInserted = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNinoDto = salaNinoDao.GET_NINO_EXISTE_EN_SALA(salaNinoDto); //Obtiene si el nino ya esta en una sala
            if (listSalaNinoDto.Count > 0)
            {
                bIsInserted = true; //indica que el nino ya esta en una sala
            }
            else 
            {
                bIsInserted = false; //indica que el nino no esta en una sala
            }
            return bIsInserted;
        }

        /// <summary>
        /// Allows up to 15% over the room's stated capacity, rounded up. For example, a capacity of
        /// 10 gives 10 × 1.15 = 11.5, ceiling 12. With 11 children already counted, 11 + 1 = 12 is
        /// not above 12, so the method returns true; with 12 counted, it returns false.
        /// </summary>
        private bool HayCupoSala(string sala) //validacion del limite de una sala de guarderia. El limite es del 15%
        {
            bool bIsPerformed = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction); 
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaNinoDto salaNinoDtoTemp = new SalaNinoDto();
            SalaDto salaDtoTemp = new SalaDto(); 
            long totalNinosSala = 0;
            long capacidadMaximaSala = 0;

            // Builds a year-plus-two-digit-month key, so March ends in "03". The .Value call
            // requires the child's enrollment date to be set.
            salaNinoDtoTemp.sMesIngreso = ninoDto.dFechaInscripcion.Value.Year.ToString() + ninoDto.dFechaInscripcion.Value.Month.ToString().PadLeft(2, '0');
            salaNinoDtoTemp.sCveNumeroSala = sala;
            totalNinosSala = salaNinoDao.COUNT_CAPACIDAD_OCUPADA(salaNinoDtoTemp);

            salaDtoTemp.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salaDtoTemp.sCveDelegacion = Constants.gsCveDelegacion;
            salaDtoTemp.sCveNumeroSala = sala; 
            salaDtoTemp = salaDao.GET_CAPACIDAD_POR_SALA(salaDtoTemp);
            capacidadMaximaSala = Convert.ToInt64(Math.Ceiling(salaDtoTemp.iCapacidad * 1.15));

            if (!(totalNinosSala + 1 > capacidadMaximaSala))
            {
                bIsPerformed = true;
            }
            return bIsPerformed;

        }

        /// <summary>
        /// Only the insurance modality is validated here, using the employer link's sCveModalidad.
        /// </summary>
        private bool ValidaSolicitud()
        {
            bool bIsValido = true;
            ModalidadAseguramientoDao modAsegDao = new ModalidadAseguramientoDao(sqlConnection, sqlTransaction);
            ModalidadAseguramientoDto modAsegDto = new ModalidadAseguramientoDto();
            modAsegDto.sCveModalidad = empAsegDto.sCveModalidad;
            modAsegDto = modAsegDao.GET_MODALIDADA_BY_CVEMODALIDAD(modAsegDto);
            if (modAsegDto == null)
            {
                AddValidationError("Modalidad inválida, verifique el número de registro patronal");
                bIsValido = false;
            }
            return bIsValido;
        }

        /// <summary>
        /// Starting at the request's enrollment month, it advances one month per pass. Each pass
        /// where GET_SALA_BY_CURP_MESING on salaNinoDto returns null upserts a room row for that
        /// month. The loop ends when the lookup for the month returns a row or the month is past the current one.
        /// </summary>
        private bool ModificaSalaNino()
        {            
            bool bIsPerformed = true;
            DateTime currentDate = DateTime.Now;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoDto snDto = new SalaNinoDto();
            string idMesIngreso = "";
            bool finished = false;
            // The starting month comes from the request's enrollment date, which replaces the
            // DateTime.Now initial value.
            currentDate = (DateTime)solicitudDto.dFechaInscripcion;

            while (!finished)
            {  
                idMesIngreso = currentDate.Year.ToString() + currentDate.Month.ToString().PadLeft(2, '0'); 
                SalaNinoDto snBusquedaDto = new SalaNinoDto();
                snBusquedaDto.sCURPNino = salaNinoDto.sCURPNino;
                snBusquedaDto.sMesIngreso = idMesIngreso;
                snBusquedaDto.sCveNumeroUnidad = salaNinoDto.sCveNumeroUnidad;
                snBusquedaDto.sCveDelegacion = salaNinoDto.sCveDelegacion;
                // This lookup takes the CURP, unit and delegation from salaNinoDto. The rows
                // written below instead take the CURP from ninoDto and the unit and delegation
                // from Constants.
                snDto = salaNinoDao.GET_SALA_BY_CURP_MESING(snBusquedaDto);

                if (snDto == null)//Si el niño no está registrado en alguna sala para ese mes
                { 
                    InscripcionDto inscripcionDto = new InscripcionDto();
                    List<SalaNinoExtendedDto> listSalaNino = new List<SalaNinoExtendedDto>();

                    inscripcionDto.sCveDelegacion = Constants.gsCveDelegacion;
                    inscripcionDto.sCveNumUnidad = Constants.gsCveNumeroUnidad;
                    inscripcionDto.dFechaNacimiento = (DateTime)ninoDto.dFechaNacimiento;
                    // The room calculation uses the request's enrollment date, not the month of
                    // the current pass, so every month filled in gets the same first-ranked room.
                    inscripcionDto.dFechaProbableInscripcion = (DateTime)solicitudDto.dFechaInscripcion;
                    listSalaNino = salaNinoDao.SEARCH_CALCULA_SALA_POR_NINO_FECHA(inscripcionDto);
                    
                    // When no room is computed, nothing is written for that month and the loop
                    // moves on to the next month.
                    if (listSalaNino.Count > 0)
                    {
                        snDto = new SalaNinoDto();
                        snDto.sCURPNino = ninoDto.sCURPNino;
                        snDto.sMesIngreso = idMesIngreso;
                        // The shift code is fixed at "01" for every row written.
                        snDto.sCveTurno = "01";
                        snDto.sCveNumeroSala = listSalaNino[0].sCveNumeroSala;
                        snDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                        snDto.sCveDelegacion = Constants.gsCveDelegacion;
                        snDto.dFechaRegistro = DateTime.Now;

                        SalaNinoDto snDtoTemp = new SalaNinoDto();
                        // The second lookup uses the keys of the row about to be written. Its
                        // result decides between an update and an insert, so the same month is
                        // never inserted twice under those keys.
                        snDtoTemp = salaNinoDao.GET_SALA_BY_CURP_MESING(snDto);

                        if (snDtoTemp != null)
                        {
                            bIsPerformed = salaNinoDao.UPDATE_SALANINO(snDto);
                        }
                        else
                        {
                            bIsPerformed = salaNinoDao.INSERT_SALANINO(snDto);
                        }
                    
                    }
                }
                else
                {                    
                    finished = true;
                }
                // AddMonths clamps the day when needed, for example the 31st moves to the month's
                // last day, and only the year and month feed the key. The loop stops once the
                // first day of the next month is after now. For example, starting two months
                // before the current month gives three passes.
                currentDate = currentDate.AddMonths(1);
                if (new DateTime(currentDate.Year, currentDate.Month, 1) > DateTime.Now)
                {
                    finished = true;
                }
            }
            // Holds only the result of the last write; it stays true when no row was written.
            return bIsPerformed;
        }
    }
}
