/*
 * Builds the ration concentrado and census counts for a given concentrado DTO, then loads the
 * personnel with category key 10. PerformOperation fills conteosDto through ConteosPlacaDao and
 * listPersonal through PersonalDao, both on the inherited connection and transaction. The three
 * getters read those fields, so they give usable results only after a successful run; before it,
 * GetConcentradoRaciones and GetCensoRegimenes dereference a null conteosDto.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaGenerarConcentradoCensoCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ConcentradoRacionesDto concentradoDto;

        //valor que retorna el comando
        private ConteosPlacaDto conteosDto;
        private List<PersonalExtendedDto> listPersonal;
        /// <summary>
        /// Carries only the category key into the personnel search; no other member of this DTO is
        /// set.
        /// </summary>
        private PersonalDto personalDto = new PersonalDto();
        #endregion

        #region Constructor
        public PlacaGenerarConcentradoCensoCmd(tbl_Pca_ConcentradoRacionesDto dto)
        {
            concentradoDto = dto;
            this.bIsEncrypted = true;
        }
        #endregion

        #region Implementacion clase Abstracta
        protected override string GetName()
        {
            return "PlacaGenerarConcentradoCensoCmd";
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
            // Reads conteosDto, which only PerformOperation assigns, so this describes the
            // generated counts rather than the constructor's input.
            return conteosDto.ToString();
        }


        protected override bool PerformOperation()
        {
            bool flag = false;
            ConteosPlacaDao daoConcentrado = new ConteosPlacaDao(sqlConnection, sqlTransaction);
            conteosDto = daoConcentrado.Genera_Conteo(concentradoDto);

            // The key is written to the nullable siCveCategoria and read back with .Value, so the
            // search always receives 10.
            personalDto.siCveCategoria = 10;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonal = personalDao.SEARCH_PERSONAL_BY_CAT(personalDto.siCveCategoria.Value);

            flag = true;
            return flag;
        }

        /// <summary>
        /// Both this list and the census list come out of the single ConteosPlacaDto returned by
        /// Genera_Conteo.
        /// </summary>
        public List<Pca_ConcentradoRacExtendedDto> GetConcentradoRaciones()
        {
            return conteosDto.listConcentrado;
        }

        public List<Pca_CensoExtendedDto> GetCensoRegimenes()
        {
            return conteosDto.listCenso;
        }
        public List<PersonalExtendedDto> GetPersonalN()
        {
            return listPersonal;
        }
        #endregion
    }
}
