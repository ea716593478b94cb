/*
 * Builds the staff indicator report. SEARCH_PERSONAL_REPORTE_INDPER returns rows for the filters
 * in the given DTO. Rows whose sTipoAsistencia is not the string "0" are copied into the list that
 * GetReporteIndicadoresPersonal returns.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalGeneraReporteIndPersCmd : AbstractCmd
    {
        
        private IndicadorPersonalExtendedDto indicadorPersonalExtendedDto;        
        private List<IndicadorPersonalExtendedDto> listReporteIndicadorPersonalDto;
        
        /// <summary>
        /// Created together with the command and only appended to, so running the same instance
        /// twice would hold rows from both runs.
        /// </summary>
        List<IndicadorPersonalExtendedDto> listResultReporteIndicadorPersonal=new List<IndicadorPersonalExtendedDto>();
       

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
            bool result = false;

          

            // The helper ends by returning true, so an empty report still counts as success.
            if (DatosReporteIndicadorPersonal())
            {
                result = true;
            }


            return result;
        }

        private bool DatosReporteIndicadorPersonal()
        {
            bool result= false;
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);           

            listReporteIndicadorPersonalDto = indicadorPersonalDao.SEARCH_PERSONAL_REPORTE_INDPER(indicadorPersonalExtendedDto);
            if (listReporteIndicadorPersonalDto.Count > 0)
            {
                foreach (IndicadorPersonalExtendedDto fila in listReporteIndicadorPersonalDto)
                {
                    // For example, rows with sTipoAsistencia "0", "1" and "2" leave two rows in
                    // the report.
                    if (fila.sTipoAsistencia != "0")
                        listResultReporteIndicadorPersonal.Add(fila);
                }
            }

            result = true;
            return result;

        }

        /// <summary>
        /// Empty rather than null when nothing matched or the command never ran.
        /// </summary>
        public List<IndicadorPersonalExtendedDto> GetReporteIndicadoresPersonal()
        {
            return listResultReporteIndicadorPersonal;
        }
  

    


    }
}
