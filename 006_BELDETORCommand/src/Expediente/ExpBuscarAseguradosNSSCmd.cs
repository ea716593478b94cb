using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// Comando que verifica si existen algún Autorizado para un NSS.
    /// </summary>
    public class ExpBuscarAseguradosNSSCmd : AbstractCmd
    {
        private AseguradoDto aseguradoDto;
        private List<AseguradoExtendedDto> listAseguradoDto;

        /// <summary>
        /// Contructor de la transaccion
        /// </summary>
        /// <param name="dto"></param>
        public ExpBuscarAseguradosNSSCmd(AseguradoDto dto)
        {
            aseguradoDto = dto;

            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarAseguradosNSSCmd";
        }

        protected override string GetArgumentString()
        {
            return aseguradoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Obtienes los datos de un autorizado.
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()
        {
            bool bRespuesta = true;

            // The answer from BuscarAsegurado is not used, so the command succeeds when no insured
            // person is found. Callers must check the count of GetResultAseguardos.
            BuscarAsegurado();

            return bRespuesta;
        }

        /// <summary>
        /// Metodo para obtener datos de los autorizados en el NSS.
        /// </summary>
        /// <returns></returns>
        private bool BuscarAsegurado()
        {
            bool bRespuesta = false;
            AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);

            listAseguradoDto = aseguradoDao.SEARCH_ASEGURADOS_NSS(aseguradoDto);

            // Relies on the DAO returning a list, never null.
            if (listAseguradoDto.Count > 0)
            {
                bRespuesta = true;
            }
            else
            {
                bRespuesta = false;
            }

            return bRespuesta;
        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<AseguradoExtendedDto> GetResultAseguardos()
        {
            return listAseguradoDto;
        }



    }
}
