/*
 * Loads send-table rows through RCG_TablaEnviarDao, outside a transaction, and keeps the list for
 * the caller to read with GetResult after execution. Success means at least one row came back.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaTablaEnviarCmd : AbstractCmd
    {
        /// <summary>
        /// Filled by PerformOperation; GetResult returns null if it is read before the command has
        /// run.
        /// </summary>
        private List<RCG_TablaEnviaDto> listRCG_TablaEnviaDto;
        private RCG_TablaEnviaDto dtoEnviar;

        public RecuperaGuarderiaTablaEnviarCmd(RCG_TablaEnviaDto dto)
        {
            this.dtoEnviar = dto;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "RecuperaGuarderiaTablaEnviarCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return listRCG_TablaEnviaDto.ToString();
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

            RCG_TablaEnviarDao dao;
            // The search receives this freshly constructed DTO, not the one passed to the
            // constructor.
            RCG_TablaEnviaDto dtoTabla = new RCG_TablaEnviaDto();

            dao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            listRCG_TablaEnviaDto = dao.SEARCH_TABLA_ENVIAR(dtoTabla);
            // An empty list gives false, but the list is still stored and returned by GetResult,
            // so a false return does not mean the result is null.
            if (listRCG_TablaEnviaDto.Count > 0)
                bres = true;
            else
                bres = false;
                
            return bres;
        }

        public List<RCG_TablaEnviaDto> GetResult()
        {
            return listRCG_TablaEnviaDto;
        }  
    }
}
