/*
 * Looks up a list of AseguradoExtendedDto for a VigenciaDto with the encryption key open and no
 * transaction. It first sets the DTO's month from the current period returned by
 * RRE_VigengiaDerechosCierresDao. The SINDODao search then uses that combined year-month value,
 * and an empty result is reported as a validation error.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dao.Vigencias;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesVerificaVigenciaCmd : AbstractCmd
    {
        private List<AseguradoExtendedDto> listAseguradoDto;
        private VigenciaDto vigenciaDto;

        public WebServicesVerificaVigenciaCmd(VigenciaDto dto)
        {
            vigenciaDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "WebServicesVerificaVigenciaCmd";
        }

        protected override string GetArgumentString()
        {
            return vigenciaDto.ToString();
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
            bool operationResult = false;

            // obtiene periodo
            RRE_VigengiaDerechosCierresDao oDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);
            PeriodoVigenteDto objPeriodoVigenteDto = oDao.GET_PERIODO_VIGENTE();
            if (objPeriodoVigenteDto != null)
            {
                // Combines year and two-digit month into one number: iAnio 1234 and iMes 7 give
                // "1234" + "07" = 123407. With no current period, iMes keeps whatever the caller
                // set.
                vigenciaDto.iMes = Convert.ToInt32(objPeriodoVigenteDto.iAnio.ToString() + objPeriodoVigenteDto.iMes.ToString("00"));
            }

            // Busca inscritos
            SINDODao dao = new SINDODao(sqlConnection, sqlTransaction);
            listAseguradoDto = dao.SEARCH_VERIFICA_VIGENCIA_SALA(vigenciaDto);
            
            // An empty list adds a validation error, so the caller sees it in the list Execute
            // returns. A null list would instead be reported as a general error.
            if (listAseguradoDto.Count > 0)
                operationResult = true;
            else
            {
                AddValidationError("Inconcistencia al cargar los datos de la unidad");
                operationResult = false;
            }

            return operationResult;
        }

        public List<AseguradoExtendedDto> GetResult()
        {
            return listAseguradoDto;
        }
    }
}
