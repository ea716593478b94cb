/*
 * Keeps a concentrado DTO passed to its constructor and exposes a ration concentrado list through
 * GetConcentrado. It runs without a transaction and sets the inherited bIsEncrypted flag.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaGenerarConcentradoRacionesCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ConcentradoRacionesDto concentradoDto;

        //valor que retorna el comando
        private List<Pca_ConcentradoRacExtendedDto> concentradoListDto;
        #endregion

        #region Constructor
        public PlacaGenerarConcentradoRacionesCmd(tbl_Pca_ConcentradoRacionesDto dto)
        {
            concentradoDto = dto;
            this.bIsEncrypted = true;
        }
        #endregion

        #region Implementacion clase Abstracta
        protected override string GetName()
        {
            return "PlacaGenerarConcentradoRacionesCmd";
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
            // Calls ToString on the constructor argument, so a null DTO makes this throw
            // NullReferenceException.
            return concentradoDto.ToString();
        }


        protected override bool PerformOperation()
        {
            bool flag = false;
            ConcentradoRacionesDao daoConcentrado = new ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            // Success is reported only when the list holds at least one entry; an empty list
            // yields false.
            flag = concentradoListDto.Count > 0;
            return flag;
        }

        public List<Pca_ConcentradoRacExtendedDto> GetConcentrado()
        {
            // Returns the field itself, so callers share the list the command holds.
            return concentradoListDto;
        }

        #endregion
    }
}
