/*
 * Passes the supply option key and up to five weekday minuta dates to one DAO insert that produces
 * the purchase orders, and keeps the string that call returns. PerformOperation turns that string
 * into success or failure, while GetResult hands back the raw string so the caller can read
 * whatever detail it carries. The dates are nullable and are forwarded unchanged, so handling of a
 * null day is left to the DAO.
 */
using System;
using BELDETOR.Dao;

namespace BELDETOR.Command.Placa.OrdenCompra
{
    /// <summary>
    /// Command que se encarga de iniciar el proceso
    /// completo para generar las ordenes de compra
    /// por granos y/o verduras y frutas, depende del
    /// codigo que se le pase por parametro.
    /// </summary>
    public class PlacaGenerarOrdenesCompraCmd : AbstractCmd
    {
        private readonly int _iCveOpcionSurtido;
        private readonly DateTime? _fechaMinutaLunes;
        private readonly DateTime? _fechaMinutaMartes;
        private readonly DateTime? _fechaMinutaMiercoles;
        private readonly DateTime? _fechaMinutaJueves;
        private readonly DateTime? _fechaMinutaViernes;
        /// <summary>
        /// Holds the DAO's string reply; it stays null until PerformOperation runs.
        /// </summary>
        private string _operationResult;

        public PlacaGenerarOrdenesCompraCmd(int iCveOpcionSurtido, DateTime? fechaMinutaLunes, DateTime? fechaMinutaMartes, DateTime? fechaMinutaMiercoles, DateTime? fechaMinutaJueves, DateTime? fechaMinutaViernes)
        {
            _iCveOpcionSurtido = iCveOpcionSurtido;
            _fechaMinutaLunes = fechaMinutaLunes;
            _fechaMinutaMartes = fechaMinutaMartes;
            _fechaMinutaMiercoles = fechaMinutaMiercoles;
            _fechaMinutaJueves = fechaMinutaJueves;
            _fechaMinutaViernes = fechaMinutaViernes;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaGenerarOrdenesCompraCmd";
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return null;
        }

        protected override bool PerformOperation()
        {
            var result = false;
            var ordenCompraDao = new Pca_OrdenCompraDao(sqlConnection, sqlTransaction);
            _operationResult = ordenCompraDao.INSERT_ORDENES_COMPRA(_iCveOpcionSurtido, _fechaMinutaLunes, _fechaMinutaMartes, _fechaMinutaMiercoles, _fechaMinutaJueves, _fechaMinutaViernes);
            // Only the exact text "False" counts as failure; any other reply, including null or
            // "false" in lower case, makes the command report success.
            if (_operationResult != "False")
            {
                result = true;
            }

            return result;
        }

        public string GetResult()
        {
            return _operationResult;
        }
    }
}
