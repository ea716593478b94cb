using System;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    /// <summary>
    /// Obtiene el nombre del menor
    /// </summary>
    public class EvDObtenerNombreMenorCmd : AbstractCmd
    {
        private NinoDto dtoNinoDto;

        private NinoDto resultNinoDto;

        /// <summary>
        /// Obtiene el nombre del menor
        /// </summary>
        /// <param name="dto"></param>
        public EvDObtenerNombreMenorCmd(NinoDto dto)
        {
            dtoNinoDto = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDObtenerNombreMenorCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoNinoDto.ToString();
        }

        /// <summary>
        /// This is a single lookup, so no transaction is requested.
        /// </summary>
        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Always reports success, whatever GET_NINO_BY_CURP returns. Callers check GetResult to
        /// learn whether a child was found.
        /// </summary>
        protected override Boolean PerformOperation()
        {
            Boolean result = false;
            NinoDao daoNino = new NinoDao(sqlConnection, sqlTransaction);
            resultNinoDto = daoNino.GET_NINO_BY_CURP(dtoNinoDto);
            result = true;
            return result;
        }

        /// <summary>
        /// Obtiene infomación de la busqueda de los datos del ni;o
        /// </summary>
        /// <returns></returns>
        public NinoDto GetResult()
        {
            // Null until PerformOperation has run.
            return resultNinoDto;
        }

    }

}
