using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Sistema
{
    /// <summary>
    /// Lists unit closing log entries. The list is read through GetResultCierres.
    /// </summary>
    public class SistBuscarCierresGuarderiaCmd : AbstractCmd
    {
        private List<BitacoraCierreUnidadDto> listBitacoraCierreUnidadDto;

        public SistBuscarCierresGuarderiaCmd()
        {
            this.bIsEncrypted = true;   
        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            return "SistBuscarCierresGuarderiaCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // Takes no input, so the argument string is empty.
            return "";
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
            // Always returns false, whether or not rows were found. Callers must check the list
            // itself.
            bool bres = false;

            BitacoraCierreUnidadDao dao = new BitacoraCierreUnidadDao(sqlConnection, sqlTransaction);
            listBitacoraCierreUnidadDto = dao.SEARCH_CIERRES_UNIDAD();

            return bres;
        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<BitacoraCierreUnidadDto> GetResultCierres()
        {
            return listBitacoraCierreUnidadDto;
        }
    }
}
