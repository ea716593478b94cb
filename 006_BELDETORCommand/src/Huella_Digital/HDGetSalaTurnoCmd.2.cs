/*
 * Looks up an HDTurnoSalaDto through HuellaDigitalDao.GET_TURNO_SALA_HUELLA for the constructor's
 * dto, without a transaction. PerformOperation succeeds only when the DAO returns an object, which
 * GetResultTurnoSala then returns.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.HuellaDigital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDGetSalaTurnoCmd : AbstractCmd
    {

        BELDETOR.Dto.HuellaDigital.HDTurnoSalaDto dtoTurnoSala;
        /// <summary>
        /// Null until PerformOperation runs. It is also null afterwards when the DAO returned null.
        /// </summary>
        BELDETOR.Dto.HuellaDigital.HDTurnoSalaDto resultdtoTurnoSala;

        public HDGetSalaTurnoCmd(BELDETOR.Dto.HuellaDigital.HDTurnoSalaDto dto)
        {
            this.dtoTurnoSala = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDGetSalaTurnoCmd";
        }
        protected override string GetArgumentString()
        {
            // The constructor's dto must be non-null, or ToString throws here.
            return dtoTurnoSala.ToString();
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
            bool bResult = false;
            BELDETOR.Dao.Huella_Digital.HuellaDigitalDao huellaDao = new Dao.Huella_Digital.HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            resultdtoTurnoSala = huellaDao.GET_TURNO_SALA_HUELLA(dtoTurnoSala);
            // A non-null object gives true and null gives false. No field of the result is
            // checked.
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

        public BELDETOR.Dto.HuellaDigital.HDTurnoSalaDto GetResultTurnoSala()
        {
            return resultdtoTurnoSala;
        }
    }
}
