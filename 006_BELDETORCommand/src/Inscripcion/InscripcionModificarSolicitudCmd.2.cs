/*
 * Prepares a request for modification by loading the child by CURP and then gathering the data
 * used for enrollment blocking: the last send month, the number of rooms the child is enrolled in
 * and the last month enrolled. The blocking data is read only when the child is found; otherwise a
 * validation error is added and the command returns false. Both results are read back through the
 * two Get methods.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionModificarSolicitudCmd : AbstractCmd
    {
        private NinoDto ninoDto;
        private NinoDto resultNinoDto = new NinoDto();
        /// <summary>
        /// Keeps its default-constructed values when the child is not found, because
        /// BloqueoInscripcion is then skipped.
        /// </summary>
        private SolicitudExtendedDto resultSolicitudExtendedDto = new SolicitudExtendedDto();

        public InscripcionModificarSolicitudCmd(NinoDto dto)
        {
            this.ninoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionModificarSolicitudCmd";
        }

        protected override String GetArgumentString()
        {
            return this.ninoDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            if (BuscarNinoByCurp())
            {
                // The return value is not checked; success depends only on finding the child.
                BloqueoInscripcion();
                result = true;
            }
            
            if (!result)
            {
                AddValidationError("Ocurrió un error al intertar modificar la Solicitud.");
            }

            return result;
        }

        private Boolean BuscarNinoByCurp()
        {
            Boolean result = false;

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            // The DAO result replaces the initial empty dto, so GetResultNino returns null after a
            // failed lookup.
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNinoDto != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        private Boolean BloqueoInscripcion()
        {
            Boolean result = true;

            BitacoraEnviosDao bitacoraEnvioDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            SalaNinoDto salaNinoDto = new SalaNinoDto();

    	resultSolicitudExtendedDto.sMesCierre = bitacoraEnvioDao.GET_ULTIMO_MES_ENVIO(1, 3, 4, 5);
            // Both room queries are keyed by the CURP from the input dto, not from the loaded
            // record.
            salaNinoDto.sCURPNino = ninoDto.sCURPNino;
            resultSolicitudExtendedDto.iCountSalas = salaNinoDao.COUNT_SALAS_INSCRITO(salaNinoDto);

            resultSolicitudExtendedDto.sUltimoMesInscrito = salaNinoDao.GET_ULTIMO_MES_INSCRITO(salaNinoDto);

            return result;
        }

        public NinoDto GetResultNino()
        {
            return this.resultNinoDto;
        }

        public SolicitudExtendedDto GetResultSolicitudExtended()
        {
            return this.resultSolicitudExtendedDto;
        }
    }
}
