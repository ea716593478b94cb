/*
 * Builds a population projection for three rooms of one unit: the requested room, its previous
 * room and its next room. PerformOperation loads the projection rows once with
 * SEARCH_PROYECCION_SALA. ProyectarSalas then sorts those rows into three lists and counts
 * movement for the requested room. CalcularSalaAnterior and CalcularSalaSiguiente then check that
 * each neighbour room exists in the unit, fetch its name and count movement for it. The neighbour
 * steps reuse the shared row list, the lists filled by ProyectarSalas and the three counter
 * fields, so ProyectarSalas must run first. Callers read the lists and the three ProyeccionSalaDto
 * results through the getters.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobProyectarTresSalasCmd : AbstractCmd
    {
        /// <summary>
        /// Original request. Its sCveNumeroSalaAnt and sCveNumeroSalaSig name the neighbour rooms,
        /// and these keys are not copied into the query filter.
        /// </summary>
        private SalaNinoExtendedDto salaNinoExtendedDto;
        /// <summary>
        /// Query filter built in the constructor from the request. Only delegation, unit, shift,
        /// registration date and room key are copied.
        /// </summary>
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private SalaNinoDto dtoSalaNino;
        private NumeroSalaDto numeroSalaDto;
        /// <summary>
        /// Rows returned by the single projection query. All three counting passes iterate this
        /// same list, and it is queried once.
        /// </summary>
        private List<SalaNinoExtendedDto> listSalaNinoDto;

        /// <summary>
        /// Counters shared by the three passes. Each neighbour pass resets them to zero before
        /// counting, so one pass never starts from another's totals.
        /// </summary>
        private int iIngresan = 0;
        private int iContinuan = 0;
        private int iEgresan = 0;

        //Resultados
        private List<SalaNinoExtendedDto> listResultSalaNinoAnterirorDto = new List<SalaNinoExtendedDto>();
        /// <summary>
        /// The three result lists group rows by their current room: previous, requested and next. A
        /// row lands in more than one list when two of those room keys are equal in the request.
        /// </summary>
        private List<SalaNinoExtendedDto> listResultSalaNinoSolicitadaDto = new List<SalaNinoExtendedDto>();
        private List<SalaNinoExtendedDto> listResultSalaNinoSiguienteDto = new List<SalaNinoExtendedDto>();
        /// <summary>
        /// Projection results. A neighbour result gets its counts, name and total only when that
        /// room exists in the unit; otherwise it keeps its constructed values apart from the
        /// existence flag.
        /// </summary>
        private ProyeccionSalaDto proyeccionSalAnteriorDto = new ProyeccionSalaDto();
        private ProyeccionSalaDto proyeccionSalSolicitadaDto = new ProyeccionSalaDto();
        private ProyeccionSalaDto proyeccionSalSiguienteDto = new ProyeccionSalaDto();
        
        public CtrlPobProyectarTresSalasCmd(SalaNinoExtendedDto dto)
        {
            salaNinoExtendedDto = dto;
            salaNinoDto.sCveDelegacion = dto.sCveDelegacion;
            salaNinoDto.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            salaNinoDto.sCveTurno = dto.sCveTurno;
            salaNinoDto.dFechaRegistro = dto.dFechaRegistro;
            salaNinoDto.sCveNumeroSala = dto.sCveNumeroSala;
            
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobProyectarTresSalasCmd";
        }

        //------------------------------------------------
        protected override String GetArgumentString()
        {
            return salaNinoExtendedDto.ToString();
        }

        //------------------------------------------------
        protected override Boolean IsTransactional()
        {
            return false;
        }

        //------------------------------------------------
        protected override Boolean IsValidInput()
        {
            return true;
        }
        //------------------------------------------------
        protected override Boolean PerformOperation() 
        {
            bool exito = false;
            // The DAO is built on the command's own connection and transaction fields, as are all
            // the lookups the later steps make.
            SalaDao checkDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
            listSalaNinoDto = checkDao.SEARCH_PROYECCION_SALA( salaNinoDto );
            
            // An empty query result returns false at once. No list is filled and no neighbour
            // lookup runs, so every getter returns its initial empty list or blank projection.
            if (listSalaNinoDto.Count > 0)
            {
                // Order matters here because the neighbour steps take iTotal from lists that
                // ProyectarSalas fills. The neighbours' boolean results are ignored, so a missing
                // neighbour room does not change the overall success.
                ProyectarSalas();
                CalcularSalaAnterior();
                CalcularSalaSiguiente();
                exito = true;
            }
            else
            {
                exito = false;
            }
            return exito;
        }

        /// <summary>
        /// Makes one pass over the rows that both groups them by current room and counts movement
        /// around the requested room R. A row in R whose next room is not R adds to iIngresan. A
        /// row in R whose next room is R adds to iContinuan. A row from another room whose next
        /// room is R adds to iEgresan. Example: rows (R→R), (R→S), (Q→R) give 1, 1, 1 and an iTotal
        /// of 2. The method always returns true.
        /// </summary>
        private bool ProyectarSalas()
        {
            Boolean exito = true;
            foreach ( SalaNinoExtendedDto CSalaNinoExtendedDto in listSalaNinoDto )
            {
                if (CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaAnt) listResultSalaNinoAnterirorDto.Add(CSalaNinoExtendedDto);
                if (CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSala) listResultSalaNinoSolicitadaDto.Add(CSalaNinoExtendedDto);
                if (CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaSig) listResultSalaNinoSiguienteDto.Add(CSalaNinoExtendedDto);

                if (CSalaNinoExtendedDto.sCveNumeroSalaSig != salaNinoExtendedDto.sCveNumeroSala && CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSala) 
                    iIngresan = iIngresan + 1;

                if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSala && CSalaNinoExtendedDto.sCveNumeroSala ==  salaNinoExtendedDto.sCveNumeroSala)
                    iContinuan = iContinuan + 1;

                if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSala && CSalaNinoExtendedDto.sCveNumeroSala != salaNinoExtendedDto.sCveNumeroSala) 
                    iEgresan = iEgresan + 1;
            }

            // The DTO receives each count as it stood after the loop. The next pass resets the
            // fields before using them.
            proyeccionSalSolicitadaDto.iIngresan = iIngresan++;
            proyeccionSalSolicitadaDto.iContinuan = iContinuan++;
            proyeccionSalSolicitadaDto.iEgresan = iEgresan++;
            // iTotal counts every row currently in R. Each such row adds to exactly one of
            // iIngresan or iContinuan, so iTotal equals their sum.
            proyeccionSalSolicitadaDto.iTotal = listResultSalaNinoSolicitadaDto.Count;


            return exito;
        }

        //CALCULAR SALA ANTERIOR
        private bool CalcularSalaAnterior()
        {
            iIngresan = 0;
            iContinuan = 0;
            iEgresan = 0;
            Boolean exito = false;
            SalaDao daoSala = new SalaDao(this.sqlConnection, this.sqlTransaction);
            dtoSalaNino = new SalaNinoDto();
            // The existence check uses only the previous room key, unit and delegation. Shift and
            // date are not set on this filter.
            dtoSalaNino.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaAnt;
            dtoSalaNino.sCveNumeroUnidad = salaNinoExtendedDto.sCveNumeroUnidad;
            dtoSalaNino.sCveDelegacion = salaNinoExtendedDto.sCveDelegacion;

            Int64 iCountSala = daoSala.GET_EXISTE_SALA_EN_UNIDAD(dtoSalaNino);
            // A zero count means the unit has no such room. Only bExisteSalaAnt is set, to false,
            // and the method returns false.
            if (iCountSala > 0)
            {
                NumeroSalaDao daoNumeroSala = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);
                numeroSalaDto = new NumeroSalaDto();
                numeroSalaDto.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaAnt;

                numeroSalaDto = daoNumeroSala.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);
                // A null name lookup leaves sDescSalaAnt unset, but the counts are still computed.
                if (numeroSalaDto != null)
                {
                    proyeccionSalAnteriorDto.sDescSalaAnt = numeroSalaDto.sDescripcion;
                }

                // Applies the same three rules as ProyectarSalas over the same rows, with the
                // previous room key in place of the requested one.
                foreach (SalaNinoExtendedDto CSalaNinoExtendedDto in listSalaNinoDto)
                {
                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig != salaNinoExtendedDto.sCveNumeroSalaAnt && CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaAnt)
                        iIngresan = iIngresan + 1;

                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaAnt && CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaAnt)
                        iContinuan = iContinuan + 1;

                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaAnt && CSalaNinoExtendedDto.sCveNumeroSala != salaNinoExtendedDto.sCveNumeroSalaAnt)
                        iEgresan = iEgresan + 1;
                }

                proyeccionSalAnteriorDto.iIngresan = iIngresan++;
                proyeccionSalAnteriorDto.iContinuan = iContinuan++;
                proyeccionSalAnteriorDto.iEgresan = iEgresan++;
                // The total comes from the list ProyectarSalas filled, so it is the number of rows
                // currently in the previous room.
                proyeccionSalAnteriorDto.iTotal = listResultSalaNinoAnterirorDto.Count;
                proyeccionSalAnteriorDto.bExisteSalaAnt = true;

                exito = true;
            }
            else
            {
                proyeccionSalAnteriorDto.bExisteSalaAnt = false;
                exito = false;
            }

            return exito;
        }

        //CALCULAR SALA SIGUIENTE
        private bool CalcularSalaSiguiente()
        {
            iIngresan = 0;
            iContinuan = 0;
            iEgresan = 0;
            Boolean exito = false;
            SalaDao daoSala = new SalaDao(this.sqlConnection, this.sqlTransaction);
            dtoSalaNino = new SalaNinoDto();
            // Mirrors CalcularSalaAnterior for the next room, with sCveNumeroSalaSig as the key.
            // It uses the same existence check, a name lookup into sDescSalaSig, the same counting
            // rules and a total from the next-room list.
            dtoSalaNino.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaSig;
            dtoSalaNino.sCveNumeroUnidad = salaNinoExtendedDto.sCveNumeroUnidad;
            dtoSalaNino.sCveDelegacion = salaNinoExtendedDto.sCveDelegacion;

            Int64 iCountSala = daoSala.GET_EXISTE_SALA_EN_UNIDAD(dtoSalaNino);
            if (iCountSala > 0)
            {
                NumeroSalaDao daoNumeroSala = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);
                numeroSalaDto = new NumeroSalaDto();
                numeroSalaDto.sCveNumeroSala = salaNinoExtendedDto.sCveNumeroSalaSig;

                numeroSalaDto = daoNumeroSala.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);
                if (numeroSalaDto != null)
                {
                    proyeccionSalSiguienteDto.sDescSalaSig = numeroSalaDto.sDescripcion;
                }

                foreach (SalaNinoExtendedDto CSalaNinoExtendedDto in listSalaNinoDto)
                {
                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig != salaNinoExtendedDto.sCveNumeroSalaSig && CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaSig)
                        iIngresan = iIngresan + 1;

                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaSig && CSalaNinoExtendedDto.sCveNumeroSala == salaNinoExtendedDto.sCveNumeroSalaSig)
                        iContinuan = iContinuan + 1;

                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoExtendedDto.sCveNumeroSalaSig && CSalaNinoExtendedDto.sCveNumeroSala != salaNinoExtendedDto.sCveNumeroSalaSig)
                        iEgresan = iEgresan + 1;
                }

                proyeccionSalSiguienteDto.iIngresan = iIngresan++;
                proyeccionSalSiguienteDto.iContinuan = iContinuan++;
                proyeccionSalSiguienteDto.iEgresan = iEgresan++;
                proyeccionSalSiguienteDto.iTotal = listResultSalaNinoSiguienteDto.Count;
                proyeccionSalSiguienteDto.bExisteSalaSig = true;

                exito = true;
            }
            else
            {
                // When the next room is not in the unit, only bExisteSalaSig is set, to false.
                proyeccionSalSiguienteDto.bExisteSalaSig = false;
                exito = false;
            }

            return exito;
        }
        //------------------------------------------------
        public List<SalaNinoExtendedDto> GetResultSalaNinoAnterior()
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
