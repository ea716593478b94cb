/*
 * Builds a personnel indicator report from SEARCH_PERSONAL_REPORTE_INDPER, dropping rows whose
 * attendance type is "0". PerformOperation delegates to a private step that runs the query and
 * filters the rows into a separate result list. GetReporteIndicadoresPersonal exposes that
 * filtered list.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalGeneraReporteIndPersCmd : AbstractCmd
    {
        private IndicadorPersonalExtendedDto indicadorPersonalExtendedDto;
        /// <summary>
        /// Raw rows from the DAO, before filtering.
        /// </summary>
        private List<IndicadorPersonalExtendedDto> listReporteIndicadorPersonalDto;

        /// <summary>
        /// Starts empty, so the getter never returns null; rows are appended, not replaced, on each
        /// run.
        /// </summary>
        private List<IndicadorPersonalExtendedDto> listResultReporteIndicadorPersonal = new List<IndicadorPersonalExtendedDto>();

        public PersonalGeneraReporteIndPersCmd(IndicadorPersonalExtendedDto dto)
        {
            indicadorPersonalExtendedDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalGeneraReporteIndPersCmd";
        }
        protected override string GetArgumentString()
        {
            return indicadorPersonalExtendedDto.ToString();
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
            bool bEsCorrecto = false;
            if (DatosReporteIndicadorPersonal())
            {
                bEsCorrecto = true;

            }
            
            return bEsCorrecto;
        }

        /// <summary>
        /// Always returns true once the DAO call returns; an empty query result simply leaves the
        /// output list empty.
        /// </summary>
        private Boolean DatosReporteIndicadorPersonal()
        {
            bool bEsCorrecto = false;
            IndicadorPersonalDao _dao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            listReporteIndicadorPersonalDto = _dao.SEARCH_PERSONAL_REPORTE_INDPER(indicadorPersonalExtendedDto);
            if (listReporteIndicadorPersonalDto.Count > 0)
            { 
                foreach(IndicadorPersonalExtendedDto _registro in listReporteIndicadorPersonalDto)
                {
                    // String comparison: rows typed "0" are dropped, and any other value,
                    // including null, is kept. For example, rows typed "0", "1" and "2" give two
                    // report rows.
                    if(_registro.sTipoAsistencia!="0")
                        listResultReporteIndicadorPersonal.Add(_registro); 
                }
            }

            bEsCorrecto = true;

            return bEsCorrecto;
        }


        /// <summary>
        /// The filtered list, in the order the DAO returned the rows.
        /// </summary>
        public List<IndicadorPersonalExtendedDto> GetReporteIndicadoresPersonal()
        {

            return listResultReporteIndicadorPersonal;
        }


 

    }
}
