/*
 * Gathers report data in up to three DAO steps: BajasDao.SEARCH_REPORTE_BAJAS with the input
 * BajaExtendedDto, then, only when that returns rows, a DelegacionDao lookup by sCveDelegacion and
 * a LocalidadDao lookup by sCveDelegacion plus sCveLocalidad. Each result is stored in a field and
 * read afterwards through GetResultBajas, GetResultDelegacion and GetResultLocalidad. Success
 * depends only on the first query returning at least one row; either description lookup can miss
 * without changing the outcome, which just leaves its string empty.
 */
using System.Collections.Generic;

using BELDETOR.Common.Security.Cryptography;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Bajas;

namespace BELDETOR.Command.Bajas
{
    public class BajasReporteBajasCmd : AbstractCmd
    {
        BajaExtendedDto bajaExtendedDto;
        List<BajaExtendedDto> listResultBajas;
        UnidadDto unidadDto = new UnidadDto();
        /// <summary>
        /// Empty until BuscarDelegacion finds a match, so the getter returns an empty string rather
        /// than null on a miss or when the report query had no rows.
        /// </summary>
        string sDescDelegacion = "";
        string sDescLocalidad = "";

        
        public BajasReporteBajasCmd(BajaExtendedDto dto)
        {
            this.bajaExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "BajasReporteBajasCmd";
        }

        protected override string GetArgumentString()
        {
            return bajaExtendedDto.ToString();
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
            bool result = false;

            #region 1.- Obtenemos las bajas
            if (ReporteBajas())
            {
                // The return values of both lookups are ignored, so a missing description does not
                // turn the result false.
                BuscarDelegacion();
                BuscarLocalidad();
                
                result = true;
            }
            else
            {
                result = false;
            }
            #endregion
            
            return result;
        }


        #region Metodos Privados
        private bool ReporteBajas()
        {
            bool result = true;

            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            // The list is stored before the Count check, so GetResultBajas returns the DAO list
            // even when it is empty and the command fails.
            this.listResultBajas = bajasDao.SEARCH_REPORTE_BAJAS(bajaExtendedDto);
            if (listResultBajas.Count > 0)
            {
                result = true;
                
            }
            else
            {
                result = false;
            }

            return result;
        }

        private bool BuscarDelegacion()
        {
            bool result = false;

            DelegacionDao delDao = new DelegacionDao(this.sqlConnection, this.sqlTransaction);
            DelegacionDto delDto = new DelegacionDto();
            delDto.sCveDelegacion = bajaExtendedDto.sCveDelegacion;
            delDto = delDao.GET_DELEGACION(delDto);
            if (delDto != null)
            {
                sDescDelegacion = delDto.sDescripcion;
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        private bool BuscarLocalidad()
        {
            bool result = false;

            LocalidadDao locDao = new LocalidadDao(this.sqlConnection, this.sqlTransaction);
            LocalidadDto locDto = new LocalidadDto();
            locDto.sCveDelegacion = bajaExtendedDto.sCveDelegacion;
            // The lookup key is the pair of delegacion and localidad codes taken from the input
            // DTO, not from any returned row.
            locDto.sCveLocalidad = bajaExtendedDto.sCveLocalidad;
            locDto = locDao.GET_LOCALIDAD(locDto);
            if (locDto != null)
            {
                sDescLocalidad = locDto.sDescripcion;
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        #endregion
        public List<BajaExtendedDto> GetResultBajas()
        {
            return this.listResultBajas;
        }

        public string GetResultDelegacion()
        {
            return this.sDescDelegacion;
        }
                
        public string GetResultLocalidad()
        {
            return this.sDescLocalidad;
        }
     }
}
