/*
 * Runs the SEARCH_RELACION_SEMANAL query and keeps its rows for the caller. The constructor stores
 * the filter dto. PerformOperation sends it to NinoTallaPesoDao on the command's shared connection
 * and transaction, and GetResultRelacionS hands back the list afterwards.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarAlteracionesPesoCmd : AbstractCmd
    {
        NinoTallaPesoExtendedDto ninoTallaPesoDto;
        /// <summary>
        /// Starts as an empty list, so GetResultRelacionS returns an empty list rather than null if
        /// it is read before PerformOperation runs.
        /// </summary>
        List<NinoTallaPesoExtendedDto> listRelSem = new List<NinoTallaPesoExtendedDto>();

        public ExpBuscarAlteracionesPesoCmd(NinoTallaPesoExtendedDto dto)
        {
            this.ninoTallaPesoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarAlteracionesPesoCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ninoTallaPesoDto.ToString();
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
            Boolean x = false;

            NinoTallaPesoDao ninoTallaDao = new NinoTallaPesoDao(this.sqlConnection, this.sqlTransaction);

            listRelSem = ninoTallaDao.SEARCH_RELACION_SEMANAL(ninoTallaPesoDto);
            // The command succeeds only if at least one row comes back; an empty result makes it
            // report false.
            if (listRelSem.Count > 0)
                x = true;

            return x;
        }

        public List<NinoTallaPesoExtendedDto> GetResultRelacionS()
        {
            return this.listRelSem;
        }
    }
}
