/*
 * Loads a child header through ExamenMedicoDao.GET_HEADER_BY_CURP_NINO, using the caller's
 * ExamenMedicoDto unchanged as the key. The command succeeds only when a header is found, and the
 * header is then read through GetResultNino.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionFormatoExamenMedicoCmd : AbstractCmd
    {
        ExamenMedicoDto examenMedicoDto;
        NinoExtendedDto resultNinosExtendedDto;

        public InscripcionFormatoExamenMedicoCmd(ExamenMedicoDto dto)
        {
            examenMedicoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionFormatoExamenMedicoCmd";
        }

        protected override String GetArgumentString()
        {
            return examenMedicoDto.ToString();
        }

        protected override Boolean IsTransactional()
        {



            return false;
        }

        protected override Boolean IsValidInput()
        {



            return true;
        }

        /// <summary>
        /// False means no header matched; no validation error is recorded.
        /// </summary>
        protected override Boolean PerformOperation()
        {

            bool bResult = false;

            if (BuscarMenor()) 
            {
                bResult = true;
            }

            return bResult;
        }

        private bool BuscarMenor()
        {
            bool bResult = false;
            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            // The whole caller DTO goes to the DAO as given; nothing is copied into it or filled
            // in first.
            resultNinosExtendedDto = examenMedicoDao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);

            if (resultNinosExtendedDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        /// <summary>
        /// Null until PerformOperation runs, or when no header matched.
        /// </summary>
        public NinoExtendedDto GetResultNino() 
        {
            return resultNinosExtendedDto;
        }
    }
}
