/*
 * Processes a prioritized request as one transaction: it loads the child by CURP, then updates the
 * child, the request, the insured person and the room's authorized availability, in that order.
 * Each update runs only if the one before it returned true. correcto, also exposed by GetResult,
 * becomes true only when all four succeed. The room is identified from the sala code and the unit
 * passed to the constructor.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Excepciones;

namespace BELDETOR.Command.Inicio
{
    public class InicioTramitarSolicitudPriorizada : AbstractCmd
    {
        SolicitudDto solicitud = new SolicitudDto();
        UnidadDto unidadDto = new UnidadDto();
        String CveNumeroSala;
        bool correcto = false;

        public InicioTramitarSolicitudPriorizada(SolicitudDto dto, UnidadDto unidad, String sala)
        {
            this.bIsEncrypted = true;
            this.solicitud = dto;
            this.unidadDto = unidad;
            this.CveNumeroSala = sala;
        }

        protected override String GetName()
        {
            return "InicioTramitarSolicitudPriorizada";
        }

        protected override String GetArgumentString()
        {
            return this.solicitud.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
     
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDto = new NinoDto();

            ninoDto.StartNullDto();

            ninoDto.sCURPNino = solicitud.sCURPNino;

            // The lookup replaces ninoDto with the DAO's object, so the CURP and status are set
            // again on it afterwards, and the update uses the request's values.
            ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
            ninoDto.sCURPNino = solicitud.sCURPNino;
            ninoDto.siCveEstatus = solicitud.iCveEstatus;

            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            AseguradoDto aseguradoDto = new AseguradoDto();

            aseguradoDto.StartNullDto();

            // The insured person is keyed by the NSS taken from the loaded child record and gets
            // the same status as the request.
            aseguradoDto.sNSS = ninoDto.sNSS;
            aseguradoDto.siCveEstatus = solicitud.iCveEstatus;


            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            SalaDto salaDto = new SalaDto();

	    salaDto.sCveNumeroSala = CveNumeroSala;
            salaDto.sCveNumeroUnidad = unidadDto.sCveNumeroUnidad;
            salaDto.sCveDelegacion = unidadDto.sCveDelegacion;

            // If an update fails, the later ones are skipped and the method returns false; for
            // example, a failed request update leaves the insured and room updates unrun.
            if (ninoDao.UPDATE_NINO(ninoDto))
            {
                if (solicitudDao.UPDATE_SOLICITUD_TRAMITE_PRIORIZADA(solicitud))
                {

                    if (aseguradoDao.UPDATE_ASEGURADO(aseguradoDto))
                    {
                        if (salaDao.UPDATE_SALA_DISP_AUTORIZADA(salaDto))
                        {
                            correcto = true;
                        }

                    }
                }
            }

            return correcto;
        }

        public bool GetResult()
        {
            return this.correcto;
        }
    }
}
