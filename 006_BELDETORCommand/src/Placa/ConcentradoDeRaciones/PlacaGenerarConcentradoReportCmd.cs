/*
 * Produces the concentrado report rows for a given concentrado DTO through
 * ConteosPlacaDao.GeneraConcentradoRpt. In the same run it loads the personnel with category key
 * 10 through PersonalDao. Both DAOs share the inherited connection and transaction.
 * PerformOperation returns true whenever neither call throws, and the two getters return null
 * until it has run.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaGenerarConcentradoReportCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ConcentradoRacionesDto concentradoDto;

        //valor que retorna el comando
        private List<Pca_ConcentradoRacExtendedDto> concentradoList;
        private List<PersonalExtendedDto> listPersonal;
        /// <summary>
        /// Used only to carry the category key into the personnel search.
        /// </summary>
        private PersonalDto personalDto = new PersonalDto();
        #endregion

        #region Constructor
        public PlacaGenerarConcentradoReportCmd(tbl_Pca_ConcentradoRacionesDto dto)
        {
            concentradoDto = dto;
            this.bIsEncrypted = true;
        }
        #endregion

        #region Implementacion clase Abstracta
        protected override string GetName()
        {
            return "PlacaGenerarConcentradoReportCmd";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {            
            // List<T>.ToString yields the list's type name, not its contents, and concentradoList
            // is set only by PerformOperation.
            return concentradoList.ToString();
        }


        protected override bool PerformOperation()
        {
            bool flag = false;
            ConteosPlacaDao daoConcentrado = new ConteosPlacaDao(sqlConnection, sqlTransaction);
            concentradoList = daoConcentrado.GeneraConcentradoRpt(concentradoDto);
            // Stored and then read back through .Value, so the search always receives 10.
            personalDto.siCveCategoria = 10;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(personalDto.siCveCategoria.Value);
            // Empty report or personnel lists still count as success.
            flag = true;
            return flag;
        }

        public List<Pca_ConcentradoRacExtendedDto> GetConcentradoRaciones()
        {
            return concentradoList;
        }
        public List<PersonalExtendedDto> GetPersonalN()
        {
            return listPersonal;
        }

        #endregion
    }
}
