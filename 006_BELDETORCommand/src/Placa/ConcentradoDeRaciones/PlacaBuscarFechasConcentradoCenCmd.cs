/*
 * Fetches the list of concentrado dates from ConcentradoRacionesDao as a non-transactional
 * command. PerformOperation stores the list and GetFechasConcentrado hands it back, so the getter
 * returns null until the command has run.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto.Placa;
using BELDETOR.Dao.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaBuscarFechasConcentradoCenCmd : AbstractCmd
    {
        #region Miembros privados

        /// <summary>
        /// Created empty and never filled; only GetArgumentString reads it, since the date search
        /// itself takes no parameters.
        /// </summary>
        private tbl_Pca_ConcentradoRacionesDto concentradoDto = new tbl_Pca_ConcentradoRacionesDto();
        private List<tbl_Pca_ConcentradoRacionesDto> fechasConcentList;

        #endregion

        #region Constructor

        /// <summary>
        /// Takes no input; it only sets the inherited bIsEncrypted flag.
        /// </summary>
        public PlacaBuscarFechasConcentradoCenCmd()
        {
            this.bIsEncrypted = true;
        }

        #endregion

        #region Implementacion clase Abstracta
        protected override string GetName()
        {
            return "PlacaBuscarFechasConcentradoCenCmd";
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
            return concentradoDto.ToString();
        }


        protected override bool PerformOperation()
        {
            bool flag = false;
            ConcentradoRacionesDao daoConcentrado = new ConcentradoRacionesDao(sqlConnection, sqlTransaction);
            fechasConcentList = daoConcentrado.SEARCH_FECHAS_CONCENTRADO();
            // Success does not depend on the result: an empty list still yields true, and only an
            // exception from the DAO stops this line being reached.
            flag = true;
            return flag;
        }

        public List<tbl_Pca_ConcentradoRacionesDto> GetFechasConcentrado()
        {
            return fechasConcentList;
        }
        #endregion
    }
}
