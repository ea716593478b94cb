/*
 * Runs the cancellation as a fixed sequence on one shared connection and transaction: the request
 * update, the child update, an optional room step and the audit insert, each folded into one
 * result flag. The room step searches rooms with the DTO supplied by the caller and keeps only
 * those whose room number matches. It then writes back the first match with its authorized
 * availability raised by one.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Cancels an accepted enrollment in one transaction by updating the request and the child,
    /// returning one place to the given room if there is one, and writing an audit log entry.
    /// </summary>
    public class InscripcionAceptarEliminarCmd : AbstractCmd
    {
        /// <summary>
        /// May be null; a null room skips the availability step entirely.
        /// </summary>
        SalaExtendedDto salaExtendedDto;
        List<SalaExtendedDto> listSalaExtendedDto;
        NinoDto ninoDto = new NinoDto();
        BitacoraDto bitacoraDto = new BitacoraDto();
        SolicitudDto solicitudDto = new SolicitudDto();
        AseguradoDto aseguradoDto = new AseguradoDto();

        public InscripcionAceptarEliminarCmd(SolicitudDto solDto, NinoDto ninDto, BitacoraDto bitDto, AseguradoDto aseguradoDto, SalaExtendedDto sala)
        {
            this.ninoDto = ninDto;
            this.bitacoraDto = bitDto;
            this.solicitudDto = solDto;
            this.aseguradoDto = aseguradoDto;
            this.salaExtendedDto = sala;
            bIsEncrypted = true; //Data is sensitive and needs to be Encrypted
        }

        protected override String GetName() { return "InscripcionAceptarEliminarCmd"; }

        protected override String GetArgumentString() { return ""; }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput() { return true; }

        protected override bool PerformOperation()
        {
            bool bRes = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto validarNinoDto = new NinoDto();
            BitacoraDao bitacoraDao = new BitacoraDao(sqlConnection, sqlTransaction);
            String sBitacoraOID = "";

            // The return value is true only if every update and the audit insert succeed.
            bRes = solicitudDao.UPDATE_SOLICITUD(this.solicitudDto);
            bRes &= ninoDao.UPDATE_NINO(this.ninoDto);
            if (this.salaExtendedDto != null)
            {
                bRes &= ActualizaDisponibilidadSala();
            }

            // The new OID is set on the log DTO before INSERT_BITACORA, so the inserted entry
            // carries it.
            sBitacoraOID = bitacoraDao.CREATE_OID();
            this.bitacoraDto.sOIDBitacora = sBitacoraOID;
            bRes &= bitacoraDao.INSERT_BITACORA(this.bitacoraDto);

            return bRes;
        }

        private Boolean ActualizaDisponibilidadSala() 
        {
            Boolean bRes = false;
            int disponibilidadAutorizada = 0;
            SalaDto sala = new SalaDto();            
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            // SEARCH_SALA may return more than the requested room, so the results are narrowed to
            // the exact room number. If none match, FirstOrDefault returns null and the next lines
            // throw NullReferenceException.
            listSalaExtendedDto = salaDao.SEARCH_SALA(this.salaExtendedDto).Where(x => x.sCveNumeroSala == salaExtendedDto.sCveNumeroSala).ToList();
            
            sala = listSalaExtendedDto.FirstOrDefault();
            disponibilidadAutorizada = listSalaExtendedDto.FirstOrDefault().iDispAutorizada;
            // sala is the same object as the first list element, so the searched record is written
            // back with only iDispAutorizada changed; for example, 4 becomes 5.
            sala.iDispAutorizada = disponibilidadAutorizada + 1;

            bRes = salaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES(sala);

            return bRes;
        }
    }
}
