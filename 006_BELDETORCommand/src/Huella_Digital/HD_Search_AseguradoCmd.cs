/*
 * Looks up an insured person by calling AseguradoDao.GET_ASEGURADO_BY_CURP_HUELLA with an
 * AseguradoDto. It stores the DAO's returned DTO for GetResultAsegurado. The command's result is
 * true regardless of what the DAO returns. The command is encrypted, non-transactional, and
 * accepts every input.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Huella_Digital
{
    public class HD_Search_AseguradoCmd : AbstractCmd
    {

        private AseguradoDto aseguradoDto;
        /// <summary>
        /// Null before execution. After execution it is whatever the DAO returned.
        /// </summary>
        private AseguradoDto resultAseguradoDto;

        public HD_Search_AseguradoCmd(AseguradoDto dto)
        {
            aseguradoDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            // Never set to false, so success only means no exception occurred. Whether a person
            // was found must be read from GetResultAsegurado.
            bool bResult = true;

            AseguradoDao dao = new AseguradoDao(sqlConnection, sqlTransaction);
            resultAseguradoDto = dao.GET_ASEGURADO_BY_CURP_HUELLA(aseguradoDto);

 
            return bResult;
        }

        protected override string GetName()
        {
            return ("HD_Search_AseguradoCmd");
        }

        protected override string GetArgumentString()
        {
            return (aseguradoDto.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public AseguradoDto GetResultAsegurado()     
        {
            return resultAseguradoDto;       
        }
    }
}
