/*
 * Produces a baja report. PerformOperation first runs SEARCH_REPORTE_BAJAS with the filter DTO,
 * and only when rows come back does it resolve the delegation and locality descriptions for the
 * filter's keys. The three results are read through separate getters after execution. Success
 * depends only on the list being non-empty.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using System.Collections.Generic;

namespace BELDETOR.Command.Bajas
{
    public class BajasReporteBajasCmd : AbstractCmd
    {
        #region Private
        private BajaExtendedDto bajaExtendedDto;
        private UnidadDto unidadDto = new UnidadDto();
        private List<BajaExtendedDto> listResultBajas;
        /// <summary>
        /// Stays empty when the report has no rows or when the delegation lookup returns null;
        /// sDescLocalidad behaves the same way.
        /// </summary>
        private string sDescDelegacion = "";
        private string sDescLocalidad = "";
        #endregion
        #region Public
        public BajasReporteBajasCmd(BajaExtendedDto dto)
        {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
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
            bool x = false;

            // The boolean results of BuscarDelegacion and BuscarLocalidad are ignored, so a
            // missing description still yields success.
            if (ReporteBajas())
            {
                BuscarDelegacion();
                BuscarLocalidad();
                x = true;
            }
            else
            {
                x = false;
            }
            return x;
        }

        /// <summary>
        /// Stores the DAO result in listResultBajas and returns whether it has at least one
        /// element.
        /// </summary>
        private bool ReporteBajas()
        {
            bool x = true;
            BajasDao bajaDao = new BajasDao(sqlConnection, sqlTransaction);
            listResultBajas = bajaDao.SEARCH_REPORTE_BAJAS(bajaExtendedDto);
            if (listResultBajas.Count > 0)
            {
                x = true;
            }
            else
            {
                x = false;
            }
            return x;
        }

        /// <summary>
        /// Looks up the delegation by sCveDelegacion alone and keeps only its description.
        /// </summary>
        private bool BuscarDelegacion()
        {
            bool x = false;
            DelegacionDao delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            DelegacionDto delDto = new DelegacionDto();
            delDto.sCveDelegacion = bajaExtendedDto.sCveDelegacion;
            delDto = delegacionDao.GET_DELEGACION(delDto);
            if (delDto != null)
            {
                sDescDelegacion = delDto.sDescripcion;
                x = true;
            }
            else
            {
                x = false;
            }
            return x;
        }

        /// <summary>
        /// The locality is keyed by the pair of delegation and locality codes, so the same locality
        /// code under another delegation is a different row.
        /// </summary>
        private bool BuscarLocalidad()
        {
            bool x = false;
            LocalidadDao localidadDao = new LocalidadDao(sqlConnection, sqlTransaction);
            LocalidadDto dLocalidadDto = new LocalidadDto();
            dLocalidadDto.sCveDelegacion = bajaExtendedDto.sCveDelegacion;
            dLocalidadDto.sCveLocalidad = bajaExtendedDto.sCveLocalidad;
            dLocalidadDto = localidadDao.GET_LOCALIDAD(dLocalidadDto);
            if (dLocalidadDto != null)
            {
                sDescLocalidad = dLocalidadDto.sDescripcion;
                x = true;
            }
            else
            {
                x = false;
            }
            return x;
        } 
        /// <summary>
        /// Null before PerformOperation runs.
        /// </summary>
        public List<BajaExtendedDto> GetResultBajas()
        {
            return listResultBajas;
        }
        public string GetResultDelegacion()
        {
            return sDescDelegacion;
        }

        public string GetResultLocalidad()
        {
            return sDescLocalidad;
        }
        #endregion
    }
}
