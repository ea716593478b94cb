/*
 * Queries SalaNinoDao.SEARCH_NINO_SIN_CAMBIO_SALA for a yyyyMM month built from the DTO's close
 * year and month. If that month returns nothing, it retries once with the following month. Callers
 * read the rows with GetResultNinosSinCambioSala and learn from GetResultOpcion whether the retry
 * month was used.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarNinoSinCambioSalaCmd : AbstractCmd
    {
        private SalaNinoExtendedDto salaNinoExtendedDto;
        private List<SalaNinoExtendedDto> listSalaNinoExtendedDto;
        private bool bOpcion = false;
        /// <summary>
        /// A single criteria object reused by both searches; only its sMesIngreso is set, each time
        /// before the DAO call.
        /// </summary>
        private SalaNinoDto salaNinoDto = new SalaNinoDto();
        private String sMesIngreso = "";

        public SistBuscarNinoSinCambioSalaCmd(SalaNinoExtendedDto dto)
        {
            salaNinoExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistBuscarNinoSinCambioSalaCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return salaNinoExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            // Builds a yyyyMM key from the year as it stands plus the month padded to two digits,
            // so year Y with month 7 becomes Y followed by "07".
            sMesIngreso = salaNinoExtendedDto.iAnioCierre.ToString() + salaNinoExtendedDto.iMesCierre.ToString().PadLeft(2, '0');
            salaNinoDto.sMesIngreso = sMesIngreso;
            if (!BuscarNinoSinCambioSala())
            {
                // December rolls over into January of the next year: year Y with month 12 gives
                // Y+1 followed by "01", and month 9 gives Y followed by "10". The second search's
                // list replaces the empty first one even if it is empty too, and bOpcion is set
                // whatever that search finds.
                if (salaNinoExtendedDto.iMesCierre == 12)
                {
                    sMesIngreso = Convert.ToString(salaNinoExtendedDto.iAnioCierre + 1) + "01";
                }
                else
                {
                    sMesIngreso = salaNinoExtendedDto.iAnioCierre.ToString() + Convert.ToString(salaNinoExtendedDto.iMesCierre + 1).PadLeft(2, '0');
                }                
                salaNinoDto.sMesIngreso = sMesIngreso;
                BuscarNinoSinCambioSala();
                bOpcion = true;
            }

            return bres;
        }

        private bool BuscarNinoSinCambioSala()
        {
            bool bres = true;
            SalaNinoDao salaNino = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNinoExtendedDto = salaNino.SEARCH_NINO_SIN_CAMBIO_SALA(salaNinoDto);
            if (listSalaNinoExtendedDto.Count > 0)
            {
                bres = true;
            }
            else
            {
                bres = false;
            }
            return bres;
        }

        public List<SalaNinoExtendedDto> GetResultNinosSinCambioSala()
        {
            return listSalaNinoExtendedDto;
        }

        public bool GetResultOpcion()
        {
            return bOpcion;
        }
    }
}
