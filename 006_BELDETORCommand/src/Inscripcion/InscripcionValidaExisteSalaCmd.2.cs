/*
 * Passes the given SalaNinoExtendedDto to SalaNinoDao.GET_VALIDA_SALA and keeps the dto it
 * returns, which the caller reads through GetResult after execution. It runs without a transaction
 * and accepts any input.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase AbstractCmd de InscripcionValidaExisteSalaCmd
    /// Clase encargada de validar sala y turno
    /// </summary>
    public class InscripcionValidaExisteSalaCmd : AbstractCmd
    {
        BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto SalaNinodto = new BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto();

        public InscripcionValidaExisteSalaCmd(SalaNinoExtendedDto dtoSalaNino)
        {
            SalaNinodto = dtoSalaNino;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionValidaExisteSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return SalaNinodto.ToString();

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
            bool bRealizoprocess = false;
            SalaNinoDao salaninoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            // The returned dto replaces the default field. PerformOperation reports success
            // whatever the lookup found, so callers must inspect GetResult to know the outcome.
            returnSalasNinoDto = salaninoDao.GET_VALIDA_SALA(SalaNinodto);
            
            bRealizoprocess = true;
            return bRealizoprocess;
        }

        /// <summary>
        /// Empty until PerformOperation runs, so GetResult called before then returns this default
        /// object.
        /// </summary>
        BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto returnSalasNinoDto = new BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto();

        public BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto GetResult()
        {
            return returnSalasNinoDto;
        }
    }
}
