/*
 * Updates an existing request and its child record within one transaction. When a room is
 * supplied, it adds one to that room's authorized availability. It then writes a Bitacora entry
 * under a newly created OID. The steps are chained with &&, so after the first failure the
 * remaining writes are skipped.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using System.Linq;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionAceptarEliminarCmd : AbstractCmd
    {
        /// <summary>
        /// When this is null, PerformOperation leaves room availability unchanged.
        /// </summary>
        private SalaExtendedDto salaExtendedDto;
        private List<SalaExtendedDto> listSalaExtendedDto;
        private NinoDto ninoDto = new NinoDto();
        private BitacoraDto bitacoraDto = new BitacoraDto();
        private SolicitudDto solicitudDto = new SolicitudDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();

        /// <summary>
        /// Keeps the caller's DTO references as they are. sOIDBitacora is later set on the caller's
        /// bitacoraDto.
        /// </summary>
        public InscripcionAceptarEliminarCmd(SolicitudDto solDto, NinoDto ninDto, BitacoraDto bitDto, AseguradoDto aseguradoDto, SalaExtendedDto sala) 
        {
            ninoDto = ninDto;
            bitacoraDto = bitDto;
            solicitudDto = solDto;
            this.aseguradoDto = aseguradoDto;
            salaExtendedDto = sala;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionAceptarEliminarCmd";
        }

        protected override String GetArgumentString()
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
            bool bIsPerformed = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
            NinoDto ninoDtoTemp = new NinoDto();            
            BitacoraDao bitDao = new BitacoraDao(sqlConnection, sqlTransaction);
            string newID = "";

            // bIsPerformed is combined at each step, so the returned value is true only if
            // every step succeeded.
            bIsPerformed = solicitudDao.UPDATE_SOLICITUD(solicitudDto);
            // The && short-circuits, so after any false result the DAO calls later in the chain
            // are not made.
            bIsPerformed = bIsPerformed && ninoDao.UPDATE_NINO(ninoDto);


            if (salaExtendedDto != null)
            {
               bIsPerformed = bIsPerformed && ActualizaDisponibilidadSala();
            }
            // The OID is created even when an earlier step failed, because it sits outside the &&
            // chain; only the insert itself is skipped.
            newID = bitDao.CREATE_OID();
            bitacoraDto.sOIDBitacora = newID;
            bIsPerformed = bIsPerformed && bitDao.INSERT_BITACORA(bitacoraDto);
            return bIsPerformed;
        }

        /// <summary>
        /// Reads the room through SEARCH_SALA, keeps only rows whose room number matches, and
        /// writes the first one back with iDispAutorizada raised by one. For example, 4 becomes 5.
        /// At least one matching row must exist.
        /// </summary>
        private bool ActualizaDisponibilidadSala()
        {
            bool bIsValido = false;
            int iDispAutorizada = 0;

            SalaDto salaDtoTemp = new SalaDto();
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            listSalaExtendedDto = salaDao.SEARCH_SALA(salaExtendedDto).Where(x => x.sCveNumeroSala == salaExtendedDto.sCveNumeroSala).ToList();                        
            salaDtoTemp = listSalaExtendedDto.FirstOrDefault();

            iDispAutorizada = listSalaExtendedDto.FirstOrDefault().iDispAutorizada;
            // salaDtoTemp is the first list element itself, so this assignment changes that
            // element before it is passed to the update.
            salaDtoTemp.iDispAutorizada = iDispAutorizada + 1;

            bIsValido = salaDao.UPDATE_SALA_DISPONIBILIDAD_LUGARES(salaDtoTemp);
            
            return bIsValido;
        }


    }
}
