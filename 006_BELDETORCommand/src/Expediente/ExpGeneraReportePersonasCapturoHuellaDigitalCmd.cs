/*
 * Runs NinoDao.SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR with the string given to the constructor
 * and keeps the resulting list for GetResult. The command only reads and reports itself as
 * non-transactional.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{    
    public class ExpGeneraReportePersonasCapturoHuellaDigitalCmd : AbstractCmd
    {
        /// <summary>
        /// Sent to the DAO unchanged and also used as the argument string; no format is checked
        /// here, since IsValidInput always returns true.
        /// </summary>
        private string _mesIngreso;

        List<NinoExtendedDto> resultNinoExtendeDto;

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="mesIngreso"></param>
        public ExpGeneraReportePersonasCapturoHuellaDigitalCmd(string mesIngreso)
        {
            _mesIngreso = mesIngreso;

            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpGeneraReportePersonasCapturoHuellaDigitalCmd";
        }

        protected override string GetArgumentString()
        {
            return (_mesIngreso);
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            NinoDao obj = new NinoDao(sqlConnection, sqlTransaction);

            resultNinoExtendeDto = obj.SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR(_mesIngreso);

            // Returns true after the search, so an empty list is not treated as an error.
            return true;
        }

        public List<NinoExtendedDto> GetResult()
        {
            return resultNinoExtendeDto;
        }
    }
}
