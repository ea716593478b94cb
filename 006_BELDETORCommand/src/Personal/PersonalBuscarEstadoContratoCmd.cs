/*
 * Fetches the contract-status catalogue with EstadoContratoDao.SEARCH_ESTADO_CONTRATO, outside a
 * transaction, and exposes it through GetResult. The constructor argument is not sent to the DAO;
 * it only feeds GetArgumentString.
 */
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarEstadoContratoCmd : AbstractCmd
    {
        private EstadoContratoDto estadoContratoDto;
        private List<EstadoContratoDto> listEstadoContratoDto;

        public PersonalBuscarEstadoContratoCmd(EstadoContratoDto dto)
        {
            this.estadoContratoDto = dto;
        }

        protected override string GetName()
        {
            return "PersonalBuscarEstadoContratoCmd";
        }

        protected override string GetArgumentString()
        {
            return estadoContratoDto.ToString();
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
        /// Success means the DAO returned at least one status. An empty list yields false but
        /// remains available through GetResult.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            EstadoContratoDao estadoContratoDao = new EstadoContratoDao(sqlConnection, sqlTransaction);

            listEstadoContratoDto = estadoContratoDao.SEARCH_ESTADO_CONTRATO();

            if (listEstadoContratoDto.Count > 0)
                bResultado = true;
            else
                bResultado = false;
            
            return bResultado;
        }

        //Método para recibir resultados de la busqueda
        public List<EstadoContratoDto> GetResult()
        {
            // Null until PerformOperation has assigned the list.
            return listEstadoContratoDto;
        }
    }
}
