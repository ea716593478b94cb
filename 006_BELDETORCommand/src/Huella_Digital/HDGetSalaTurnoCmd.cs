/*
 * Fetches the shift and room data for fingerprint use through
 * HuellaDigitalDao.GET_TURNO_SALA_HUELLA, taking an HDTurnoSalaDto as input. It stores the
 * returned DTO for GetResultTurnoSala. The command succeeds exactly when the DAO returned a
 * non-null object. It is encrypted, non-transactional, and validates nothing.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Dao.Huella_Digital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDGetSalaTurnoCmd : AbstractCmd
    {

        private HDTurnoSalaDto dtoTurnoSala;
        /// <summary>
        /// Holds the DAO's answer, which is null before execution or when nothing was found.
        /// </summary>
        private HDTurnoSalaDto resultdtoTurnoSala;

        public HDGetSalaTurnoCmd(HDTurnoSalaDto dto)
        {
            dtoTurnoSala = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            HuellaDigitalDao dao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            resultdtoTurnoSala = dao.GET_TURNO_SALA_HUELLA(dtoTurnoSala);

            // A null result maps to false. Any non-null object gives true, even if its fields are
            // empty.
            if (resultdtoTurnoSala != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            

            return bResult;
        }

        protected override string GetName()
        {
            return ("HDGetSalaTurnoCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoTurnoSala.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public HDTurnoSalaDto GetResultTurnoSala()     
        {
            return resultdtoTurnoSala;       
        }

    }
}
