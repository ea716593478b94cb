/*
 * Removes a pending solicitud together with its child and, when it applies, the insured person,
 * and marks itself transactional. PerformOperation deletes in a fixed order: first the solicitud,
 * then the child found by the solicitud's CURP, then the insured found by the child's NSS. The
 * last step therefore depends on the child loaded in the second.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionDepurarSolicitudPendienteCmd  : AbstractCmd
    {
        SolicitudDto solicitudDto;
        NinoDto resultNinoDto;
        AseguradoDto resultAseguradoDto;

        NinoDto ninoDto = new NinoDto();
        AseguradoDto aseguradoDto = new AseguradoDto();
        EmpresaAseguradoDto empresaAseguradoDto = new EmpresaAseguradoDto();

        public InscripcionDepurarSolicitudPendienteCmd(SolicitudDto dto)
        {
            solicitudDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionDepurarSolicitudPendienteCmd";
        }

        protected override string GetArgumentString()
        {
            return solicitudDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = true;

            EliminarSolicitud();
            EliminarNiño();
            EliminarAsegurado();

            return bResult;
        }

        private bool EliminarSolicitud() 
        {
            bool bResult = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

            bResult = solicitudDao.DELETE_SOLICITUD(solicitudDto);
            
            return bResult;
        }

        private bool EliminarNiño() 
        {
            bool bResult = false;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            ninoDto.sCURPNino = solicitudDto.sCURPNino;

            // The child is loaded before deletion because EliminarAsegurado later reads its NSS
            // from resultNinoDto.
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            // Deletion uses a fresh DTO that carries only the CURP read from the loaded child.
            NinoDto nino = new NinoDto();

            nino.sCURPNino = resultNinoDto.sCURPNino;


            bResult = ninoDao.DELETE_NINO(nino);

            return bResult;
        }

        private bool EliminarAsegurado() 
        { 
            bool bResult = false;
            bool bAsegurado = false;
            bool bEmpAssegurado = false;

            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

            aseguradoDto.sNSS = resultNinoDto.sNSS;
            resultAseguradoDto =  aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);

            // Only an insured with siCveEstatus 1 is removed. A missing insured, or any other
            // status, leaves both records in place and returns false.
            if (resultAseguradoDto != null && resultAseguradoDto.siCveEstatus == 1) 
            {
                empresaAseguradoDto.sNSS = resultNinoDto.sNSS;

                // The employer-insured link is deleted before the insured record itself; both
                // deletes are keyed by the child's NSS.
                bAsegurado = empresaAseguradoDao.DELETE_EMPRESA_ASEGURADO(empresaAseguradoDto);
                bEmpAssegurado = aseguradoDao.DELETE_ASEGURADO(aseguradoDto);

                bResult = bAsegurado && bEmpAssegurado;
            }


            return bResult;
        }


    }
}
