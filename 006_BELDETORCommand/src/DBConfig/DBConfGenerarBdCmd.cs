/*
 * Asks the database layer to generate the database described by a BDConfigDto, using a connection
 * supplied at construction. PerformOperation makes one CREATE_GENERA_BD call and returns its
 * result unchanged, so false means that call reported failure.
 */
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.BDConfig;
using BELDETOR.Dto.BDConfig;
using BELDETOR.Dto;

namespace BELDETOR.Command.DBConfig
{
    public class DBConfGenerarBdCmd : AbstractCmd
    {
        private BDConfigDto bdConfigDto;

        /// <summary>
        /// Hands the connection to the AbstractCmd constructor; the DAO below is built from the
        /// inherited sqlConnection and sqlTransaction fields.
        /// </summary>
        public DBConfGenerarBdCmd(BDConfigDto dto, SqlConnection sqlConnection)
            : base (sqlConnection)
        {
            bdConfigDto = dto;
        }

        protected override string GetName()
        {
            return "DBConfGenerarBdCmd";
        }

        protected override string GetArgumentString()
        {
            return bdConfigDto.ToString();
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
            BDConfigDao bdConfigDao = new BDConfigDao(sqlConnection, sqlTransaction);
            resultado = bdConfigDao.CREATE_GENERA_BD(bdConfigDto);

            return resultado;
        }
    }
}
