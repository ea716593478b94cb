/*
 * Runs the SEARCH_TIPO_HERMANOENGUARDERIA count for a NinoDto and exposes the outcome through
 * GetPrioridadSolicitud. PerformOperation clears the flag, runs the count and sets both the flag
 * and its return value to true only for a count above zero. A false return therefore means no
 * match, not an error.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Command;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionPrioridadHermanoInscritoCmd : AbstractCmd
    {

        public delegate void Alert(string sMensaje);

        private Boolean prioridadHermanoInscrito;

        private NinoDto ninoDto = new NinoDto();

        public InscripcionPrioridadHermanoInscritoCmd(NinoDto  ninDto)
        {
            ninoDto = ninDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionPrioridadHermanoInscritoCmd";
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


            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);

            // Reset before the query so a repeated run cannot keep an earlier true.
            prioridadHermanoInscrito = false;
            if (unidadConvenioDao.SEARCH_TIPO_HERMANOENGUARDERIA(ninoDto) > 0)
            {
                prioridadHermanoInscrito = true;
                resultado = true;
                return resultado;
            }
            else return resultado;

        }
        public Boolean GetPrioridadSolicitud()
        {
            return prioridadHermanoInscrito;
        }
    }
}
