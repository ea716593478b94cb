/*
 * Reads the number of available places for one room number through
 * SalaDao.DISPONIBILIDAD_POR_SALA, outside a transaction. PerformOperation stores the count in
 * idisponibilidad and always returns true. GetValidaDisponibilidad reads the count back once the
 * command has run.
 */
using System;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionCalculaDisponibilidadCmd : AbstractCmd
    {
        string cCveNumeroSala;

        /// <summary>
        /// Holds 0 until PerformOperation has run.
        /// </summary>
        int idisponibilidad;

        public InscripcionCalculaDisponibilidadCmd(string cNumeroSala)
        {
            cCveNumeroSala = cNumeroSala;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionCalculaDisponibilidad";
        }

        protected override string GetArgumentString()
        {
            return "";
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
            Boolean bValid = true;

            idisponibilidad = ValidaDisponibilidad(cCveNumeroSala);

            return bValid;
        }

        public int GetValidaDisponibilidad()
        {
            return idisponibilidad;
        }

        /// <summary>
        /// Encrypts the given key with EncriptaConfig and returns the permission result that
        /// PermisoUnidadesDao gives for the encrypted value.
        /// </summary>
        private Boolean EsUnidadValida(string sKey)
        {
            Boolean bValido = false;
            PermisoUnidadesDao pudao = new PermisoUnidadesDao(sqlConnection, sqlTransaction);

            EncriptaConfig enc = new EncriptaConfig();
            String key = enc.Encriptar(sKey);

            return bValido = pudao.GetPermisoUnidad(key);
        }

        private int ValidaDisponibilidad(string cCveNumeroSala)
        {
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            // The iDisponibles member is read straight from the DAO result, so a null result
            // throws NullReferenceException here.
            return salaDao.DISPONIBILIDAD_POR_SALA(cCveNumeroSala).iDisponibles;
        }
    }
}
