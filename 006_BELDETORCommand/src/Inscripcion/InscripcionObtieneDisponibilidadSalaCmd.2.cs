/*
 * Reads the authorized availability of one sala by its number and exposes it through
 * GetResultiDispAutorizada. PerformOperation returns true whenever the DAO call and the property
 * read complete. A null DTO from GET_DISPONIBILIDAD_AUTORIZADA_SALA throws NullReferenceException
 * instead of returning false.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Command;
using System;
using System.Data.SqlClient;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionObtieneDisponibilidadSalaCmd : AbstractCmd
    {
        String sCveNumeroSala;
        /// <summary>
        /// Stays 0 until PerformOperation runs, so a read made before then looks the same as a sala
        /// with zero places.
        /// </summary>
        int iDispAutorizada;

        public InscripcionObtieneDisponibilidadSalaCmd(String sCveNumeroSala)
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
            bool resultado = false;
            SalaDao salaDetalleDao = new SalaDao(sqlConnection, sqlTransaction);
            iDispAutorizada = salaDetalleDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA(sCveNumeroSala).iDispAutorizada;

            resultado = true;

            return resultado;
        }

        public int  GetResultiDispAutorizada()
        {
            return iDispAutorizada;
        }
    }
}
