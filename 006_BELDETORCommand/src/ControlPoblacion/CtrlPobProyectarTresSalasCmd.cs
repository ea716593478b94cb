/*
 * Builds a population projection for a requested room and its previous and next rooms within one
 * unit, shift and registration date. PerformOperation runs one SEARCH_PROYECCION_SALA query and
 * then calls ProyectarSalas, CalcularSalaAnterior and CalcularSalaSiguiente, in that order, over
 * the same row list. ProyectarSalas fills the three per-room lists that the other two methods
 * later read for their totals. The three methods also share the ingresan, continúan and egresan
 * counters, so each later method zeroes them before counting. Callers read the lists and the three
 * ProyeccionSalaDto objects through the getters once the command has run.
 */
using Microsoft.VisualBasic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobProyectarTresSalasCmd : AbstractCmd
    {
        /// <summary>
        /// Search filter built in the constructor from the caller's DTO. The previous and next room
        /// keys are not copied here; they are read from salaNinoExtendedDto.
        /// </summary>
        SalaNinoDto salaNinoDto = new SalaNinoDto();

        /// <summary>
        /// Caller's input, kept as given. Its sCveNumeroSala, sCveNumeroSalaAnt and
        /// sCveNumeroSalaSig are the requested, previous and next room keys used in every
        /// comparison.
        /// </summary>
        SalaNinoExtendedDto salaNinoExtendedDto;
        
        /// <summary>
        /// Reassigned by each Calcular method as the room, unit and delegation filter for the
        /// existence check.
        /// </summary>
        SalaNinoDto dtoSalaNino;

        /// <summary>
        /// Holds the room-name lookup result. It can be null after the lookup, so reads of it are
        /// guarded.
        /// </summary>
        NumeroSalaDto numeroSalaDto;

         /// <summary>
         /// Rows returned by the single projection query. All three passes iterate this same list.
         /// </summary>
         List<SalaNinoExtendedDto> listSalaNinoDto;

        /// <summary>
        /// Shared by all three counting passes. CalcularSalaAnterior and CalcularSalaSiguiente
        /// reset these counters to zero before counting.
        /// </summary>
        private int iIngresan = 0;

        private int iContinuan = 0;

        private int iEgresan = 0;

        /// <summary>
        /// Filled only in ProyectarSalas. A row lands in several of these lists when the previous,
        /// requested and next keys coincide.
        /// </summary>
        List<SalaNinoExtendedDto> listResultSalaNinoAnterirorDto = new List<SalaNinoExtendedDto>();

        List<SalaNinoExtendedDto> listResultSalaNinoSolicitadaDto = new List<SalaNinoExtendedDto>();

        List<SalaNinoExtendedDto> listResultSalaNinoSiguienteDto = new List<SalaNinoExtendedDto>();

        /// <summary>
        /// Result objects start empty and are filled only when PerformOperation finds rows, or, for
        /// the previous and next rooms, when the room exists.
        /// </summary>
        ProyeccionSalaDto proyeccionSalAnteriorDto = new ProyeccionSalaDto();

        ProyeccionSalaDto proyeccionSalSolicitadaDto = new ProyeccionSalaDto();

        ProyeccionSalaDto proyeccionSalSiguienteDto = new ProyeccionSalaDto();

        //SE AGREGO CONSTRUCTOR
        public CtrlPobProyectarTresSalasCmd(SalaNinoExtendedDto dto) : base()
        {
            salaNinoExtendedDto = dto;

            // Only these five fields reach the query, so the search does not depend on the
            // previous or next room keys.
            salaNinoDto.sCveDelegacion = dto.sCveDelegacion;
            salaNinoDto.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            salaNinoDto.sCveTurno = dto.sCveTurno;
            salaNinoDto.dFechaRegistro = dto.dFechaRegistro;
            salaNinoDto.sCveNumeroSala = dto.sCveNumeroSala;

            bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la tarea
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobProyectarTresSalasCmd";
        }

        /// <summary>
        /// Obtiene la cadena de argumentos en forma de texto
        /// </summary>
        /// <returns>String que contiene los argumentos de la tarea</returns>
        protected override string GetArgumentString()
        {
            return salaNinoExtendedDto.ToString();
        }

        /// <summary>
        /// Indica si la operación necesita encapsularse dentro de una transacción
        /// True= Tarea Transaccional. Se necesita manejar transacciones
        /// False= Tarea No Transaccional. No se necesita manejar transacciones
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida la integridad de los parámetros de entrada 
        /// de la operación
        /// </summary>
        protected override bool IsValidInput()
        {
             bool result = true;
            
                return result;
        }

        /// <summary>
        /// Realiza la operación
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bExisteSala = false;

             SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            // Gets every row once. The three room projections are then derived in memory rather
            // than by separate queries.
            listSalaNinoDto = salaDao.SEARCH_PROYECCION_SALA(salaNinoDto);

            // With no rows, the method returns false and none of the lists or projection objects
            // is touched.
            if (listSalaNinoDto.Count > 0)
            {
                // Must run first, because the two Calcular methods take their iTotal from lists
                // built here. Their boolean results are ignored, so a missing previous or next
                // room still yields true, shown only by the bExisteSala flags.
                ProyectarSalas();
                CalcularSalaAnterior();
                CalcularSalaSiguiente();

                bExisteSala = true;
            }
         else
            {
                bExisteSala = false;
            }
            return bExisteSala;
        }

        

        /// <summary>
        /// Classifies each row by comparing its projected room (sCveNumeroSala) and current room
        /// (sCveNumeroSalaSig) with the requested room R. Projected R with current not R counts as
        /// ingresan, both R counts as continúan, and current R with projected not R counts as egresan.
        /// For example, with R = "02": ("02","03") ingresa, ("02","02") continúa, ("01","02")
        /// egresa, ("01","03") counts nowhere. A row matches at most one of the three conditions.
        /// </summary>
        private bool ProyectarSalas()
        {
            bool bIsOk = true;
            foreach (SalaNinoExtendedDto sDto in listSalaNinoDto)
            {
                // Room membership for the result lists is decided by sCveNumeroSala alone. The
                // counters below also look at sCveNumeroSalaSig.
                if (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaAnt)
                    listResultSalaNinoAnterirorDto.Add(sDto);
                /// VARIABLE PARA SALA ACTUAL
                if (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSala)
                    listResultSalaNinoSolicitadaDto.Add(sDto);
                /// VARIABLE PARA SALA SIGUIENTE
                if (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaSig)
                    listResultSalaNinoSiguienteDto.Add(sDto);

                ///INGRESAN
                if ((sDto.sCveNumeroSalaSig != salaNinoExtendedDto.sCveNumeroSala)
               && (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSala))
                    iIngresan++;
                ///CONTINUAN
                if ((sDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSala)
               && (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSala))
                    iContinuan++;
                /// EGRESAN
                if ((sDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSala)
               && (sDto.sCveNumeroSala != salaNinoExtendedDto.sCveNumeroSala))
                    iEgresan++;
            }

            // Post-increment stores the count the loop reached. The fields themselves stay
            // non-zero afterward, which is why the next methods zero them first.
            proyeccionSalSolicitadaDto.iIngresan = iIngresan++;
            proyeccionSalSolicitadaDto.iContinuan = iContinuan++;
            proyeccionSalSolicitadaDto.iEgresan = iEgresan++;
            // This list holds every row whose projected room is R, so iTotal always equals iIngresan
            // + iContinuan.
            proyeccionSalSolicitadaDto.iTotal = listResultSalaNinoSolicitadaDto.Count;

            return bIsOk;
        }

        private bool CalcularSalaAnterior()
        {
            // Clears the counts left over from ProyectarSalas so they do not add into the
            // previous-room figures.
            iIngresan = 0;
            iContinuan = 0;
            iEgresan = 0;

            bool bIsOk = false;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            dtoSalaNino = new SalaNinoDto();
            dtoSalaNino.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaAnt;
            dtoSalaNino.sCveNumeroUnidad = salaNinoExtendedDto.sCveNumeroUnidad;
            dtoSalaNino.sCveDelegacion = salaNinoExtendedDto.sCveDelegacion;
            
            // Any positive result is taken to mean the previous room belongs to this unit and
            // delegation. Zero skips all counting.
            long lExisteSala = salaDao.GET_EXISTE_SALA_EN_UNIDAD(dtoSalaNino);
            if (lExisteSala > 0)
            {
                NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
                numeroSalaDto = new NumeroSalaDto();

                numeroSalaDto.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaAnt;
                // Replaces the request object with the lookup result. If the result is null,
                // sDescSalaAnt keeps whatever value it had.
                numeroSalaDto = numeroSalaDao.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);

                if (numeroSalaDto!= null)
                {
                    proyeccionSalAnteriorDto.sDescSalaAnt = numeroSalaDto.sDescripcion;
                }

                // Same three rules as ProyectarSalas, with the previous key P in place of the
                // requested one. With P = "01": ("01","02") ingresa, ("01","01") continúa,
                // ("00","01") egresa.
                foreach (SalaNinoExtendedDto sDto in listSalaNinoDto)
                {
                
                    ///INGRESAN
                   if ((sDto.sCveNumeroSalaSig != salaNinoExtendedDto.sCveNumeroSalaAnt)
                  && (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaAnt))
                        iIngresan++;
                  ///CONTINUAN
                  if ((sDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaAnt)
                 && (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaAnt))
                        iContinuan++;
                    /// EGRESAN
                    if ((sDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaAnt)
                   && (sDto.sCveNumeroSala != salaNinoExtendedDto.sCveNumeroSalaAnt))
                        iEgresan++;
                }

                proyeccionSalAnteriorDto.iIngresan = iIngresan++;
                proyeccionSalAnteriorDto.iContinuan = iContinuan++;
                proyeccionSalAnteriorDto.iEgresan = iEgresan++;
                // Taken from the list built in ProyectarSalas with the same key, so it equals
                // iIngresan plus iContinuan of this pass.
                proyeccionSalAnteriorDto.iTotal = listResultSalaNinoAnterirorDto.Count;
                proyeccionSalAnteriorDto.bExisteSalaAnt = true;

                bIsOk = true;
            }
            else
            {
                // Only the flag is written, so counts, total and description keep their earlier
                // values.
                proyeccionSalAnteriorDto.bExisteSalaAnt = false;
                bIsOk = false;
            }
            return bIsOk;
        }


        private bool CalcularSalaSiguiente()
        {
            // Zeroes the counters left by CalcularSalaAnterior, or by ProyectarSalas when the
            // previous room did not exist.
            iIngresan = 0;
            iContinuan = 0;
            iEgresan = 0;

            bool bIsOk = false;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            dtoSalaNino = new SalaNinoDto();
            dtoSalaNino.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaSig;
            dtoSalaNino.sCveNumeroUnidad = salaNinoExtendedDto.sCveNumeroUnidad;
            dtoSalaNino.sCveDelegacion = salaNinoExtendedDto.sCveDelegacion;
           
            // Same existence test as for the previous room, using the next-room key together with
            // the unit and delegation.
            long lExisteSala = salaDao.GET_EXISTE_SALA_EN_UNIDAD(dtoSalaNino);
            if (lExisteSala > 0)
            {
                NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
                numeroSalaDto = new NumeroSalaDto();

                numeroSalaDto.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaSig;
                numeroSalaDto = numeroSalaDao.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);

                if (numeroSalaDto != null)
                {
                    proyeccionSalSiguienteDto.sDescSalaSig = numeroSalaDto.sDescripcion;
                }

                // With next key N = "03": ("03","01") ingresa, ("03","03") continúa, ("02","03")
                // egresa, and ("02","01") counts nowhere.
                foreach (SalaNinoExtendedDto sDto in listSalaNinoDto)
                {

                    ///INGRESAN
                    if ((sDto.sCveNumeroSalaSig != salaNinoExtendedDto.sCveNumeroSalaSig)
                   && (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaSig))
                        iIngresan++;
                    ///CONTINUAN
                    if ((sDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaSig)
                   && (sDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaSig))
                        iContinuan++;
                    /// EGRESAN
                    if ((sDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaSig)
                   && (sDto.sCveNumeroSala != salaNinoExtendedDto.sCveNumeroSalaSig))
                        iEgresan++;
                }

                proyeccionSalSiguienteDto.iIngresan = iIngresan++;
                proyeccionSalSiguienteDto.iContinuan = iContinuan++;
                proyeccionSalSiguienteDto.iEgresan = iEgresan++;
                // Depends on listResultSalaNinoSiguienteDto having been filled in ProyectarSalas,
                // so the call order in PerformOperation matters.
                proyeccionSalSiguienteDto.iTotal = listResultSalaNinoSiguienteDto.Count;
                proyeccionSalSiguienteDto.bExisteSalaSig = true;

                bIsOk = true;
            }
            else
            {
                proyeccionSalSiguienteDto.bExisteSalaSig = false;
                bIsOk = false;
            }
            return bIsOk;
        }


        /// <summary>
        /// Returns the live list, not a copy. It stays empty if PerformOperation found no rows.
        /// </summary>
        public  List<SalaNinoExtendedDto> GetResultSalaNinoAnterior()
        {
            return listResultSalaNinoAnterirorDto;
        }

        public List<SalaNinoExtendedDto> GetResultSalaNinoSoicitada()
        {
            return listResultSalaNinoSolicitadaDto;
        }

        public List<SalaNinoExtendedDto> GetResultSalaNinoSiguiente()
        {
            return listResultSalaNinoSiguienteDto;
        }

        /// <summary>
        /// bExisteSalaAnt tells whether the counts in this object were computed. When it is false,
        /// the counts and total are not set by this command.
        /// </summary>
        public ProyeccionSalaDto GetResultProyeccionSalaAnterior()
        {
            return proyeccionSalAnteriorDto;
        }

        public ProyeccionSalaDto GetResultProyeccionSalaSolicitada()
        {
            return proyeccionSalSolicitadaDto;
        }

        public ProyeccionSalaDto GetResultProyeccionSalaSiguiente()
        {
            return proyeccionSalSiguienteDto;
        }
    }
}
