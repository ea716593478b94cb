/*
 * Projects a single room from the rows that SEARCH_PROYECCION_SALA returns for the given filter.
 * One pass collects the rows now in that room and the rows from other rooms whose next room is it.
 * The same pass counts in-room rows whose next room is the same or different. The counts and list
 * sizes go into one ProyeccionSalaDto, and the lists are exposed through the getters.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobProyectarUnaSalaCmd : AbstractCmd
    {
        private SalaNinoDto salaNinoDto;
        private List<SalaNinoExtendedDto> listSalaNinoDto;

        /// <summary>
        /// Rows whose current room is the requested room. Its size becomes iTotal.
        /// </summary>
        private List<SalaNinoExtendedDto> listResultSalaNinoProyeccionDto = new List<SalaNinoExtendedDto>();
        /// <summary>
        /// Rows from another room whose next room is the requested one. Its size becomes iEgresan.
        /// </summary>
        private List<SalaNinoExtendedDto> listResultSalaNinoEgresadosDto = new List<SalaNinoExtendedDto>();
        private int iContinuan = 0, iIngresan = 0;
        private ProyeccionSalaDto proyeccionSalaDto = new ProyeccionSalaDto();
        
        public CtrlPobProyectarUnaSalaCmd(SalaNinoDto dto)
        {
            salaNinoDto = dto;            
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobProyectarUnaSalaCmd";
        }

        //------------------------------------------------
        protected override String GetArgumentString()
        {
            return salaNinoDto.ToString();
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
            SalaDao checkDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
            listSalaNinoDto = checkDao.SEARCH_PROYECCION_SALA(salaNinoDto);
            
            // An empty query result returns false and leaves both lists empty and the projection
            // as constructed.
            if (listSalaNinoDto.Count > 0)
            {                
                foreach ( SalaNinoExtendedDto CSalaNinoExtendedDto in listSalaNinoDto )
                {
                    if (CSalaNinoExtendedDto.sCveNumeroSala == salaNinoDto.sCveNumeroSala) listResultSalaNinoProyeccionDto.Add(CSalaNinoExtendedDto);
                    if (CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoDto.sCveNumeroSala && CSalaNinoExtendedDto.sCveNumeroSala != salaNinoDto.sCveNumeroSala) listResultSalaNinoEgresadosDto.Add(CSalaNinoExtendedDto);

                    // Every row in the room adds to exactly one of iContinuan (next room is the
                    // same) or iIngresan (next room differs), so their sum equals iTotal. Example:
                    // rows (R→R), (R→S), (Q→R) give 1 in iContinuan, 1 in iIngresan, 1 in iEgresan
                    // and an iTotal of 2.
                    if (CSalaNinoExtendedDto.sCveNumeroSala == salaNinoDto.sCveNumeroSala && CSalaNinoExtendedDto.sCveNumeroSalaSig == salaNinoDto.sCveNumeroSala)
                        iContinuan = iContinuan + 1;

                    if (CSalaNinoExtendedDto.sCveNumeroSala == salaNinoDto.sCveNumeroSala && CSalaNinoExtendedDto.sCveNumeroSalaSig != salaNinoDto.sCveNumeroSala)
                        iIngresan = iIngresan  + 1;

                }

                proyeccionSalaDto.iIngresan = iIngresan++;
                proyeccionSalaDto.iContinuan = iContinuan++;
                proyeccionSalaDto.iEgresan = listResultSalaNinoEgresadosDto.Count;
                proyeccionSalaDto.iTotal = listResultSalaNinoProyeccionDto.Count;
                                
                exito = true;
            }
            else
            {
                exito = false;
            }
            return exito;
        }        

        //------------------------------------------------
        public List<SalaNinoExtendedDto> GetResultSalaNinoProyeccion()
        {            
            return listResultSalaNinoProyeccionDto;
        }

        public List<SalaNinoExtendedDto> GetResultSalaNinoEgresados()
        {
            return listResultSalaNinoEgresadosDto;
        }

        public ProyeccionSalaDto GetResultProyeccionSala()
        {
            return proyeccionSalaDto;
        }

    }
}
