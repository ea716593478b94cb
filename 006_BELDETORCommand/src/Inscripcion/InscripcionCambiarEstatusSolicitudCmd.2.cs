/*
 * Changes a request's status in a command whose IsTransactional returns true. It updates the
 * request, then the child record, then optionally gives one place back to a sala, and finally
 * writes a log entry. Every DAO is built from the same inherited connection and transaction. The
 * steps run in that order and stop at the first false result, so the log entry is written only
 * after all earlier updates succeed.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Command;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCambiarEstatusSolicitudCmd : AbstractCmd
    {
        /// <summary>
        /// Optional sala; when it is null, the availability step is skipped.
        /// </summary>
        private SalaExtendedDto salaExtendedDto;
        private List<SalaExtendedDto> listSalaExtendedDto;
        private NinoDto ninoDto = new NinoDto();
        private BitacoraDto bitacoraDto = new BitacoraDto();
        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();

        /// <summary>
        /// The arguments replace the objects created by the field initializers; these are reference
        /// assignments, so the caller's objects are the ones updated and logged.
        /// </summary>
        public InscripcionCambiarEstatusSolicitudCmd(SolicitudDto solDto, NinoDto ninDto, BitacoraDto bitDto, AseguradoDto aseguradoDto, SalaExtendedDto sala)
        {
            ninoDto = ninDto;
            bitacoraDto = bitDto;
            solicitudDto = solDto;
            this.aseguradoDto = aseguradoDto;
            salaExtendedDto = sala;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionCambiarEstatusSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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
            bool resultado = false;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);


            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto nDto = new NinoDto();

            BitacoraDao bitacoraDao = new BitacoraDao(sqlConnection, sqlTransaction);
            String bitacoraId = "";

            // Each step must succeed; a false result stops the operation and is returned.
            resultado = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
            if (!resultado) return false;
            resultado = ninoDao.UPDATE_NINO(ninoDto);
            if (!resultado) return false;

            // Only a non-null sala triggers the availability increase. A false result there stops
            // the operation before the log insert.
            if (salaExtendedDto != null)
            {
                resultado = AumentaDisponibilidadSala();
                if (!resultado) return false;
            }

            // The generated OID is assigned to the log DTO before the insert so the inserted
            // record carries it. The insert's result becomes the command's result.
            bitacoraId = bitacoraDao.CREATE_OID();
            bitacoraDto.sOIDBitacora = bitacoraId;
            resultado = bitacoraDao.INSERT_BITACORA(bitacoraDto);


            return resultado;
        }

        /// <summary>
        /// Looks up the sala whose sCveNumeroSala matches salaExtendedDto's, adds one to its
        /// iDispAutorizada and writes that value back; a stored 4 is saved as 5. When no row
        /// matches, FirstOrDefault returns null and reading iDispAutorizada throws
        /// NullReferenceException.
        /// </summary>
        private bool AumentaDisponibilidadSala()
        {
            bool resultado = false;
            int disponibilidad=0;
            SalaDto salaUltimoDto = new SalaDto();

            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            //Busca disponibilidad
            listSalaExtendedDto = salaDao.SEARCH_SALA(salaExtendedDto).Where(x=>x.sCveNumeroSala==salaExtendedDto.sCveNumeroSala).ToList();
            // This line and the next both read the first match, so the same object is modified and
            // sent to the update.
            salaUltimoDto = listSalaExtendedDto.FirstOrDefault();
            disponibilidad = listSalaExtendedDto.FirstOrDefault().iDispAutorizada;

            salaUltimoDto.iDispAutorizada = disponibilidad + 1;
            //Actualiza disponibilidad en la base
            resultado = salaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES(salaUltimoDto);
            return resultado;
        }
    }
}
