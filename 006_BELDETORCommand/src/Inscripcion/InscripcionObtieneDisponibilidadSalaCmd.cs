/*
 * Reads the authorised availability of one room, identified by its room key, through
 * SalaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA, and keeps only the iDispAutorizada value.
 * PerformOperation returns true whenever the call completes, so a zero availability still counts
 * as success. The number is read back with GetResultiDispAutorizada.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionObtieneDisponibilidadSalaCmd : AbstractCmd
    {
        private string sCveNumeroSala = "";
        /// <summary>
        /// Remains 0 until PerformOperation runs, so this field alone cannot tell an unread value
        /// from a room with no places.
        /// </summary>
        private int iDispAutorizada=0;

        public InscripcionObtieneDisponibilidadSalaCmd(string sCveNumeroSala)
        {
            this.sCveNumeroSala = sCveNumeroSala;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionObtieneDisponibilidadSalaCmd";
        }
        protected override string GetArgumentString()
        {
            return sCveNumeroSala;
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
            bool result = false;
           
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            // The property is read directly from the DAO's return value, so the DAO must return an
            // object for this key.
            iDispAutorizada = salaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA(sCveNumeroSala).iDispAutorizada;
            result = true;
            return result;
        }
        public int GetResultiDispAutorizada()
        {
            return iDispAutorizada;

        }
    }
}
