using BELDETOR.Dto;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    /// <summary>
    /// Reads the request id from the send table. The id is read with GetResultID after execution.
    /// </summary>
    public class RecuperaGuarderiaVerificarSolicitudesRecuperacionGuarderiaCmd : AbstractCmd
    {
        private string sidSolicitud;

        public RecuperaGuarderiaVerificarSolicitudesRecuperacionGuarderiaCmd()
        {
            this.bIsEncrypted = true;

        }

        //Obtenemos el nombre del comando para fines de logueo y trazabilidad
        protected override string GetName()
        {
            return "RecuperaGuarderiaVerificarSolicitudesRecuperacionGuarderiaCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            // Returns the command's own ToString, since there is no input DTO.
            return ToString();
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

            // Get_IdSolicitud always returns true, so success does not show whether an id was
            // found. Callers must inspect GetResultID.
            if (Get_IdSolicitud())
            {
                bres = true;
            }
            return bres;
        }

        /// <summary>
        /// Stores whatever GET_IDSOLICITUD returns, including null or empty.
        /// </summary>
        private bool Get_IdSolicitud()
        {
            bool retVal = true;
            RCG_TablaEnviarDao dao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            sidSolicitud = dao.GET_IDSOLICITUD();
            return retVal;
        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public string GetResultID()
        {
            return sidSolicitud;
        }
    }
}
