/*
 * Looks up the rows that SalaNinoDao.SEARCH_NINO_SIN_CAMBIO_SALA returns for a closing month,
 * trying the closing month first and falling back to the following month. The period is built as a
 * yyyyMM string from iAnioCierre and iMesCierre in the constructor's DTO. It reaches the DAO
 * through a separate SalaNinoDto. After the run, GetResultNinosSinCambioSala gives the rows of the
 * last search and GetResultOpcion tells whether the fallback month was used.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarNinoSinCambioSalaCmd : AbstractCmd
    {
        #region ATTRIBUTES
        private SalaNinoExtendedDto salaNinoExtendedDto;
        private List<SalaNinoExtendedDto> listSalaNinoExtendedDto;
        /// <summary>
        /// False means the rows came from the closing month itself. PerformOperation sets it to
        /// true when it had to query the following month.
        /// </summary>
        private bool bOpcion= false;//cierre de mes normal
        /// <summary>
        /// Reused as the filter for both searches; only its sMesIngreso is set.
        /// </summary>
        private SalaNinoDto salaNinoDto= new SalaNinoDto();
        string sMesIngreso = "";
        #endregion

        public SistBuscarNinoSinCambioSalaCmd(SalaNinoExtendedDto dto)
        {
            salaNinoExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SistBuscarNinoSinCambioSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return salaNinoExtendedDto.ToString();
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool Result= false;
            //Buscarmos primero los del mes de ingreso del cierre
            sMesIngreso = salaNinoExtendedDto.iAnioCierre.ToString() + salaNinoExtendedDto.iMesCierre.ToString().PadLeft(2,'0');
            // The period string is the year followed by the month padded to two digits: month 3
            // becomes 03, giving the yyyyMM form.
            salaNinoDto.sMesIngreso = sMesIngreso;
            // The fallback runs only when the closing month returned no rows.
            if (!BuscarNinoSinCambioSala())
            {
                //buscamos los del mes de ingreso siguiente
                if (salaNinoExtendedDto.iMesCierre == 12)
                {
                    // December rolls over: the year is incremented and the month reset to 01, so
                    // year Y with month 12 becomes Y+1 followed by 01.
                    sMesIngreso = Convert.ToString(salaNinoExtendedDto.iAnioCierre+1) + "01";
                }
                else
                {
                    // Otherwise the month is incremented and padded again: month 9 of year Y
                    // becomes Y followed by 10.
                    sMesIngreso = salaNinoExtendedDto.iAnioCierre.ToString() + Convert.ToString(salaNinoExtendedDto.iMesCierre+1).PadLeft(2, '0');
                }
                salaNinoDto.sMesIngreso = sMesIngreso;
                // The second search's boolean is not checked. bOpcion becomes true even if this
                // month also has no rows, and the list then holds that empty result.
                BuscarNinoSinCambioSala();
                bOpcion = true;
            }

            // Result keeps its initial false; the outcome is read through the two getters.
            return Result;
        }

        private bool BuscarNinoSinCambioSala()
        {
            bool Result = true;

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNinoExtendedDto = salaNinoDao.SEARCH_NINO_SIN_CAMBIO_SALA(salaNinoDto);

            // Count is read directly, so the DAO must return a non-null list; an empty list
            // triggers the fallback in PerformOperation.
            if (listSalaNinoExtendedDto.Count > 0)
            {
                Result = true;
            }
            else
            {
                Result = false;
            }

            return Result;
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
