/*
 * Defines two commands that differ only in the flag passed to NumeroSalaDao.GET_MIN_MAX_SALA:
 * InscripcionMaxMinSalaCmd passes true and InscripcionMinMaxSalaCmd passes false. In each,
 * PerformOperation calls CargaDatosNumeroSala, which stores the DAO result in returnnumeroSalaDto,
 * and the caller reads it afterwards through GetCargaDatosNumeroSala. Neither runs in a
 * transaction. The dto given to the constructor feeds only GetArgumentString, not the query.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.Correo;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Clase AbstractCmd de InscripcionMaxMinSalaCmd
    /// Devuelve sala minima y maxima
    /// </summary>
    public class InscripcionMaxMinSalaCmd : AbstractCmd
    {
        BELDETOR.Dto.NumeroSalaDto numeroSalaDto = new BELDETOR.Dto.NumeroSalaDto();

        public InscripcionMaxMinSalaCmd(BELDETOR.Dto.NumeroSalaDto dto)
        {
            numeroSalaDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionMaxMinSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return numeroSalaDto.ToString();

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
            // Always reports success, because the result of CargaDatosNumeroSala is not checked
            // and that method returns true in every case anyway.
            bool bRealizoprocess = true;
            CargaDatosNumeroSala();
            return bRealizoprocess;
        }

        /// <summary>
        /// Starts as an empty dto and is replaced by the DAO result, so reading it before execution
        /// gives that empty object.
        /// </summary>
        BELDETOR.Dto.NumeroSalaDto returnnumeroSalaDto = new BELDETOR.Dto.NumeroSalaDto();
        private bool CargaDatosNumeroSala()
        {
            bool bResultado = true;
            BELDETOR.Dao.NumeroSalaDao numeroSalaDao = new BELDETOR.Dao.NumeroSalaDao(sqlConnection, sqlTransaction);
            // Passing true here is the only difference from InscripcionMinMaxSalaCmd below, which
            // passes false.
            returnnumeroSalaDto = numeroSalaDao.GET_MIN_MAX_SALA(true);

return bResultado;
        }

        public BELDETOR.Dto.NumeroSalaDto GetCargaDatosNumeroSala()
        {
            return returnnumeroSalaDto; 
        }
    }

    /// <summary>
    /// Clase AbstractCmd de InscripcionMinMaxSalaCmd
    /// Devuelve sala minima y maxima
    /// </summary>
    public class InscripcionMinMaxSalaCmd : AbstractCmd
    {
        BELDETOR.Dto.NumeroSalaDto numeroSalaDto = new BELDETOR.Dto.NumeroSalaDto();

        public InscripcionMinMaxSalaCmd(BELDETOR.Dto.NumeroSalaDto dto)
        {
            numeroSalaDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionMinMaxSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return numeroSalaDto.ToString();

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
            bool bRealizoprocess = true;
            // Returns true regardless of the lookup, as in the class above.
            CargaDatosNumeroSala();
            return bRealizoprocess;
        }

        BELDETOR.Dto.NumeroSalaDto returnnumeroSalaDto = new BELDETOR.Dto.NumeroSalaDto();
        private bool CargaDatosNumeroSala()
        {
            bool bResultado = true;
            BELDETOR.Dao.NumeroSalaDao numeroSalaDao = new BELDETOR.Dao.NumeroSalaDao(sqlConnection, sqlTransaction);
            // The false flag is what sets this query apart from the true passed by
            // InscripcionMaxMinSalaCmd.
            returnnumeroSalaDto = numeroSalaDao.GET_MIN_MAX_SALA(false);

            return bResultado;
        }

        public BELDETOR.Dto.NumeroSalaDto GetCargaDatosNumeroSala()
        {
            return returnnumeroSalaDto;
        }
    }
}
