/*
 * Removes a solicitud and the data tied to it, in one command flagged as transactional. It deletes
 * the solicitud, then loads and deletes the child record by CURP, then uses the child's NSS to
 * delete the asegurado and its employer link when the asegurado's status is 1. The child step
 * stores the record that the asegurado step reads, so the calls must keep this order.
 */
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionDepurarSolicitudPendienteCmd : AbstractCmd
    {
        private SolicitudDto solicitudDto;
        private NinoDto ninoDto = new NinoDto();
        private NinoDto resultNinoDto;
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private AseguradoDto resultAseguradoDto;
        private EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();
        public InscripcionDepurarSolicitudPendienteCmd(SolicitudDto dto)
        {
            this.solicitudDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionDepurarSolicitudPendienteCmd";
        }

        protected override string GetArgumentString()
        {
            return this.solicitudDto.ToString();
        }

        /// <summary>
        /// Returning true flags the three deletions as one transactional command.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true whatever the individual deletions report, because their results are not
        /// checked.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool correcto = true;

            this.EliminarSolicitud();
            this.EliminarNiño();
            this.EliminarAsegurado();
            
            return correcto;
        }

        /// <summary>
        /// Deletes using the caller's DTO as passed and returns the DAO's flag.
        /// </summary>
        private bool EliminarSolicitud()
        {
            bool correcto = false;
            SolicitudDao solicitudDao = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
            correcto = solicitudDao.DELETE_SOLICITUD(solicitudDto);

            return correcto;
        }

        /// <summary>
        /// Looks up the child first so that resultNinoDto keeps the NSS for EliminarAsegurado. If
        /// no child is found, reading sCURPNino throws a NullReferenceException.
        /// </summary>
        private bool EliminarNiño()
        {
            bool correcto = false;
            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            ninoDto.sCURPNino = solicitudDto.sCURPNino;
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
            // Only the CURP is set on a fresh DTO for the delete.
            NinoDto ninoEliminarDto = new NinoDto();
            ninoEliminarDto.sCURPNino = resultNinoDto.sCURPNino;
            correcto = ninoDao.DELETE_NINO(ninoEliminarDto);

            return correcto;
        }

        /// <summary>
        /// Removes only an asegurado whose siCveEstatus is 1. The employer link is deleted first,
        /// then the asegurado, and the result is true only when both deletions succeed. A missing
        /// asegurado or any other status gives false, with nothing deleted.
        /// </summary>
        private bool EliminarAsegurado()
        {
            bool correcto = false;
            bool eliminarEmpresaAsegurado = false;
            bool eliminarAsegurado = false;
            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(this.sqlConnection, this.sqlTransaction);

            aseguradoDto.sNSS = resultNinoDto.sNSS;
            resultAseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);
            if (resultAseguradoDto != null && resultAseguradoDto.siCveEstatus == 1)
            {
                empresaAseguradoDto.sNSS = resultNinoDto.sNSS;
                eliminarEmpresaAsegurado = empresaAseguradoDao.DELETE_EMPRESA_ASEGURADO(empresaAseguradoDto);
                // aseguradoDto still carries the NSS set for the lookup, so it also serves as the
                // delete key.
                eliminarAsegurado = aseguradoDao.DELETE_ASEGURADO(aseguradoDto);
                correcto = eliminarEmpresaAsegurado && eliminarAsegurado;
            }

            return correcto;
        }
    }
}
