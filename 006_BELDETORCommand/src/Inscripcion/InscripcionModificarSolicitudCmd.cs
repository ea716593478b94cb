/*
 * Looks up a child by CURP and, when one is found, gathers data for modifying a solicitud. That
 * data is the last send month from the bitacora, the number of salas the child has been enrolled
 * in, and the last month enrolled. It runs outside a transaction. The child is returned through
 * GetResultNino and the gathered values through GetResultSolicitudExtended. If the lookup gives
 * null, a validation error is added and the command returns false.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionModificarSolicitudCmd : AbstractCmd
    {
        /// <summary>
        /// Has no default value, so the constructor argument is used as given, and
        /// GetArgumentString calls ToString on it.
        /// </summary>
        private NinoDto ninoDto;
        private NinoDto resultNinoDto = new NinoDto();
        private SolicitudExtendedDto resultSolicitudExtendedDto = new SolicitudExtendedDto();

        public InscripcionModificarSolicitudCmd(NinoDto dto)
        {
            ninoDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionModificarSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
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
            bool exit = false;

            if (BuscarNinoByCurp())
            {
                // The helper's return value does not affect exit, so success depends only on the
                // child lookup.
                BloqueoInscripcion();
                exit = true;
            }

            if (!exit)
            {
                AddValidationError("Ocurrió un error al intertar modificar la Solicitud.");
            }

            return exit;
        }

        private bool BuscarNinoByCurp()
        {
            bool exit = false;

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            // A null from GET_NINO_BY_CURP makes PerformOperation skip BloqueoInscripcion and
            // report failure.
            if (resultNinoDto != null)
            {
                exit = true;
            }
            else
            {
                exit = false;
            }

            return exit;
        }

        private bool BloqueoInscripcion()
        {
            bool exit = true;

            BitacoraEnviosDao bitacDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            SalaNinoDao saninoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoDto salNinoDto = new SalaNinoDto();

            // The fixed arguments are passed as they are, so this value does not depend on the
            // child being processed.
            resultSolicitudExtendedDto.sMesCierre = bitacDao.GET_ULTIMO_MES_ENVIO(1, 3, 4, 5);

            // Only the CURP is set on the SalaNinoDto, and the same object serves both the count
            // query and the last-month query.
            salNinoDto.sCURPNino = ninoDto.sCURPNino;
            resultSolicitudExtendedDto.iCountSalas = saninoDao.COUNT_SALAS_INSCRITO(salNinoDto);
            resultSolicitudExtendedDto.sUltimoMesInscrito = saninoDao.GET_ULTIMO_MES_INSCRITO(salNinoDto);

            return exit;
        }

        public NinoDto GetResultNino()
        {
            return resultNinoDto;
        }

        public SolicitudExtendedDto GetResultSolicitudExtended()
        {
            return resultSolicitudExtendedDto;
        }
    }
}
