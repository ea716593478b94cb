/*
 * Applies a status change to an application as one transactional command. It updates the
 * application and the child, optionally gives one place back to a room, then writes a log entry
 * under a freshly created OID. Each step's outcome is ANDed into bResult, so the command reports
 * success only when every step succeeds. Because &= evaluates its right side regardless, later
 * steps still execute after an earlier one returns false.
 */
using System.Collections.Generic;
using System.Data;
using System.Linq;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCambiarEstatusSolicitudCmd : AbstractCmd
    {
        /// <summary>
        /// The room that gets a place back. When the constructor receives null, the availability
        /// step is skipped entirely.
        /// </summary>
        private SalaExtendedDto salaExtendedDto;
        private List<SalaExtendedDto> listSalaExtendedDto;

        private NinoDto ninoDto=new NinoDto();
        private BitacoraDto bitacoraDto = new BitacoraDto();
        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();
        public InscripcionCambiarEstatusSolicitudCmd(SolicitudDto solDto,NinoDto ninDto,BitacoraDto bitDto,AseguradoDto aseguradoDto,SalaExtendedDto sala)
        {
            ninoDto = ninDto;
            bitacoraDto = bitDto;
            solicitudDto = solDto;
            this.aseguradoDto = aseguradoDto;
            this.salaExtendedDto = sala;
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
            bool bResult = false;
            SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto nino = new NinoDto();
            BitacoraDao bitDao = new BitacoraDao(sqlConnection, sqlTransaction);
            string cadenaOid= "";
            // The application is updated before the child and the log. With IsTransactional
            // returning true, these writes share the sqlTransaction handed to every DAO.
            bResult = solDao.UPDATE_SOLICITUD(solicitudDto);
            bResult &= ninDao.UPDATE_NINO(ninoDto);
            

            if (salaExtendedDto != null)
            {
                bResult &= AumentaDisponibilidadSala();
            }
            // The OID comes from the same DAO just before the insert and overwrites whatever
            // sOIDBitacora the caller had set on the log DTO.
            cadenaOid = bitDao.CREATE_OID();
            bitacoraDto.sOIDBitacora =cadenaOid ;
            bResult &= bitDao.INSERT_BITACORA(bitacoraDto);
            return bResult;
        }
        /// <summary>
        /// Re-reads the room from the database and keeps only the rows whose sCveNumeroSala equals
        /// the requested room. It takes the first of them and writes back its authorised
        /// availability plus one, for example 4 becoming 5. Because the read happens in the same
        /// transaction as the update, the increment starts from the stored count rather than from
        /// the caller's DTO.
        /// </summary>
        private bool AumentaDisponibilidadSala()
        {
            bool result = false;
            int cantidadDisponibilidad=0;
            SalaDto salaDto = new SalaDto();
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            listSalaExtendedDto = salaDao.SEARCH_SALA(salaExtendedDto).Where(x=>x.sCveNumeroSala==salaExtendedDto.sCveNumeroSala).ToList();
            salaDto = listSalaExtendedDto.FirstOrDefault();
            cantidadDisponibilidad=listSalaExtendedDto.FirstOrDefault().iDispAutorizada;
            salaDto.iDispAutorizada = cantidadDisponibilidad + 1;
            result = salaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES(salaDto);
            return result;
        }
    }
}
