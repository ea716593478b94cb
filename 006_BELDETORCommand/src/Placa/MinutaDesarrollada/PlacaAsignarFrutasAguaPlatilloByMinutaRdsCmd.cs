/*
 * Saves the fruit, water and dish assignments for one developed menu in a single DAO call, which
 * receives the menu key and a string carrying all the information. The command reports itself as
 * transactional. The DAO's boolean outcome is both the operation's result and the value kept for
 * GetResultOperation.
 */
using BELDETOR.Dao.Placa;

namespace BELDETOR.Command.Placa.MinutaDesarrollada
{
    public class PlacaAsignarFrutasAguaPlatilloByMinutaRdsCmd : AbstractCmd
    {
        private long iCveMinutaDesarrollada;
        private string sStrAllInformation;
        private bool flagReturn;
        /// <summary>
        /// Constructor
        /// </summary>
        public PlacaAsignarFrutasAguaPlatilloByMinutaRdsCmd(long CveMinutaDesarrollada, string StrAllInformation)
        {
            iCveMinutaDesarrollada = CveMinutaDesarrollada;
            sStrAllInformation = StrAllInformation;
            bIsEncrypted = true;
        }

        /// <summary>
        /// Realiza la operacion indicada
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bReturn = false;
            MinutaRdsDao parametrosDao = new MinutaRdsDao(sqlConnection, sqlTransaction);
            flagReturn = parametrosDao.SET_FRUTAS_AGUA_PLATILLO_BY_MINUTA_RDS(iCveMinutaDesarrollada,sStrAllInformation);
            // A false outcome from the DAO makes the command report failure too, so a caller sees
            // the same value from PerformOperation and from GetResultOperation.
            bReturn = flagReturn;
            return bReturn;
        }

        public bool GetResultOperation() 
        {
            // Returns false until PerformOperation has run, since a bool field defaults to false.
            return flagReturn;
        } 

        /// <summary>
        /// Nombre del comando
        /// </summary>
        protected override string GetName()
        {
            return "PlacaAsignarFrutasAguaPlatilloByMinutaRdsCmd";
        }

        /// <summary>
        /// Indica si es transaccional
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Indica si tiene un input valido
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Regresa los parametros de entrada
        /// </summary>
        protected override string GetArgumentString()
        {
            // Joins the key and the text with a pipe; for example, key 42 and text "abc" give
            // "42|abc".
            return iCveMinutaDesarrollada + "|" + sStrAllInformation;
        }
    }
}
