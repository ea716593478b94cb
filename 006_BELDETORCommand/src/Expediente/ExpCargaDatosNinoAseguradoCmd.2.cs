/*
 * Loads, by CURP, a child and the insured person linked to that child. Only when exactly one such
 * record exists does it go on to load the child's medical exam history. Both queries go through
 * one ExamenMedicoDao using the same ExamenMedicoDto from the caller. The two lists are read
 * separately afterwards.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpCargaDatosNinoAseguradoCmd : AbstractCmd
    {
        private ExamenMedicoDto examenMedDto;
        /// <summary>
        /// Fully qualified because both the Inscripcion and Expediente namespaces are imported;
        /// this list holds the Inscripcion NinoExtendedDto.
        /// </summary>
        private List<BELDETOR.Dto.Inscripcion.NinoExtendedDto> listNinoExtendedDto;
        private List<ExamenMedicoExtendedDto> listExamenMedicoDto;

        public ExpCargaDatosNinoAseguradoCmd(ExamenMedicoDto dto)
        {
            examenMedDto = dto;
            bIsEncrypted = true;

        }
        protected override string GetName()
        {
            return "ExpCargaDatosNinoAseguradoCmd";
        }
        protected override string GetArgumentString()
        {
            return examenMedDto.ToString();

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
            ExamenMedicoDao dao = new ExamenMedicoDao(sqlConnection, sqlTransaction);
            listNinoExtendedDto = dao.SEARCH_NINO_ASEGURADO_BY_CURP_NINO(examenMedDto);
            // Zero matches or several matches make the command return false and leave
            // listExamenMedicoDto null, so GetResultExamenMedico then returns null.
            if (listNinoExtendedDto.Count == 1)
            {
                listExamenMedicoDto = dao.SEARCH_EXAMEN_MEDICO_BY_CURP_NINO(examenMedDto);
                resultado = true;
            }            
            return resultado;
        }

        public List<BELDETOR.Dto.Inscripcion.NinoExtendedDto> GetResultNinoExtended()
        {
            return listNinoExtendedDto;
        }

        public List<ExamenMedicoExtendedDto> GetResultExamenMedico()
        {
            return listExamenMedicoDto;
        }
    }
}
