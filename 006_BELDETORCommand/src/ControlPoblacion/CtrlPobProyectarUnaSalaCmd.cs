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
    /// <summary>
    /// Projects a single room. Ingresan and continúan are counted, and the egresan rows are kept as
    /// a list so they can be returned.
    /// </summary>
    public class CtrlPobProyectarUnaSalaCmd : AbstractCmd
    {
        SalaNinoDto salaNinoDto;

        List<SalaNinoExtendedDto> listSalaNinoDto;

        List<SalaNinoExtendedDto> listResultSalaNinoProyeccionDto = new List<SalaNinoExtendedDto>();

        List<SalaNinoExtendedDto> listResultSalaNinoEgresadosDto = new List<SalaNinoExtendedDto>();

        private int iContinuan = 0;

        private int iIngresan = 0;

        ProyeccionSalaDto proyeccionSalaDto = new ProyeccionSalaDto();

        //SE AGREGO CONSTRUCTOR
        public CtrlPobProyectarUnaSalaCmd(SalaNinoDto dto) : base()
        {
            // The dto goes unchanged to SEARCH_PROYECCION_SALA, and its sCveNumeroSala is the room
            // every row is classified against.
            salaNinoDto = dto;


            bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la tarea
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobProyectarUnaSalaCmd";
        }

        /// <summary>
        /// Obtiene la cadena de argumentos en forma de texto
        /// </summary>
        /// <returns>String que contiene los argumentos de la tarea</returns>
        protected override string GetArgumentString()
        {            
            return salaNinoDto.ToString();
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
            return true;
        }

        /// <summary>
        /// Realiza la operación
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bExisteSala = false;

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            listSalaNinoDto = salaDao.SEARCH_PROYECCION_SALA(salaNinoDto);
            // With no rows, the method returns false and proyeccionSalaDto keeps its defaults.
            if(listSalaNinoDto.Count>0)
            {
                foreach (SalaNinoExtendedDto sDto in listSalaNinoDto)
                {
                    // Example with room "02": ("02","02") continúa, ("02","03") ingresa,
                    // ("01","02") goes to egresados, ("01","03") is ignored.
                    if (sDto.sCveNumeroSala == salaNinoDto.sCveNumeroSala)
                        listResultSalaNinoProyeccionDto.Add(sDto);
                    ///EGRESADOS
                    if ((sDto.sCveNumeroSalaSig == salaNinoDto.sCveNumeroSala )
                        && (sDto.sCveNumeroSala != salaNinoDto.sCveNumeroSala ) )
                        listResultSalaNinoEgresadosDto.Add(sDto);
                    ///CONTINUAN
                    if ((sDto.sCveNumeroSala == salaNinoDto.sCveNumeroSala)
                      && (sDto.sCveNumeroSalaSig == salaNinoDto.sCveNumeroSala))
                        iContinuan++;
                    ///INGRESAN
                    if ((sDto.sCveNumeroSala == salaNinoDto.sCveNumeroSala)
                      && (sDto.sCveNumeroSalaSig != salaNinoDto.sCveNumeroSala ))
                        iIngresan++;
                   
                }
                proyeccionSalaDto.iIngresan = iIngresan++;
                proyeccionSalaDto.iContinuan = iContinuan++;
                // Egresan comes from the list count, so it always matches the rows returned by
                // GetResultSalaNinoEgresados.
                proyeccionSalaDto.iEgresan = listResultSalaNinoEgresadosDto.Count;
                // Every row in this list is either ingresa or continúa, so iTotal = iIngresan +
                // iContinuan.
                proyeccionSalaDto.iTotal = listResultSalaNinoProyeccionDto.Count;

                bExisteSala = true;
            }
            else
            {
                bExisteSala = false;
            }
            return bExisteSala;
        }

        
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
