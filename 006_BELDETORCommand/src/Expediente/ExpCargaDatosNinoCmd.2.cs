/*
 * Loads a child's data for a certificate and the description of the child's room, in two steps.
 * AsignaValoresMenor fetches the child through NinoDao and stores it in resultNinosDto.
 * AsignaDescripcionSala then reads the room key from that record and looks up its description
 * through NumeroSalaDao. The second step runs only if the first found a record. Failure of either
 * step adds one validation error and returns false.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpCargaDatosNinoCmd : AbstractCmd
    {
        private NinoDto ninoDto;
        private NinoExtendedDto resultNinosDto;
        private NumeroSalaDto resultNumSalaDto;
        /// <summary>
        /// Reused as the query object for the room lookup; only its sCveNumeroSala is set.
        /// </summary>
        private NumeroSalaDto numSalaDto = new NumeroSalaDto();

        public ExpCargaDatosNinoCmd(NinoDto dtoNino)
		{
            ninoDto = dtoNino;
            bIsEncrypted = true;            
		}
		protected override string GetName()
		{
			return "ExpCargaDatosNinoCmd";
		}
		/// Obtenemos los parámetros del command en cadena para escribir en la bitacora
		protected override string GetArgumentString()
		{
			return ninoDto.ToString();
		}		
		/// Validamos que el conmmand no sea transaccional		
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
            if (AsignaValoresMenor())
            {
                if (AsignaDescripcionSala())
                {
                    resultado = true;
                }
            }
            if(resultado == false)
            {
                // One generic message covers both a missing child and a missing room, so the
                // caller cannot tell which lookup failed.
                AddValidationError("El usuario tiene problemas con su ID.");
            }
            return resultado;
        }

        private bool AsignaValoresMenor()
        {
            bool resultado = false;
            NinoDao nino = new NinoDao(sqlConnection, sqlTransaction);
            resultNinosDto = nino.GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR(ninoDto);

            if (resultNinosDto != null)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }
            return resultado;
        }

        private bool AsignaDescripcionSala()
        {
            bool resultado = false;
            NumeroSalaDao numSala = new NumeroSalaDao(sqlConnection, sqlTransaction);

            // Reads resultNinosDto, which AsignaValoresMenor sets. PerformOperation calls this
            // method only after that step has returned a non-null record.
            numSalaDto.sCveNumeroSala = Convert.ToString(resultNinosDto.sCveNumeroSala);
            resultNumSalaDto = numSala.GET_DESC_SALA_BY_CVE(numSalaDto);

            if (resultNumSalaDto != null)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }
        
        public NinoExtendedDto GetResultNino()
        {
            return resultNinosDto;
        }

        /// <summary>
        /// Stays null when the room lookup failed or when the command has not run.
        /// </summary>
        public NumeroSalaDto GetResultNumSala()
        {
            return resultNumSalaDto;
        }
    }
}
