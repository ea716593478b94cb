/*
 * Runs BajasDao.SEARCH_BAJAS_BY_MES_ESTATUS outside a transaction, using the BajaExtendedDto from
 * the constructor, and exposes the returned list through GetResultNinosSinSalida. Success means at
 * least one row matched.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    public class SistEjecutarAntesCierreMesCmd : AbstractCmd
    {
        private BajaExtendedDto bajaExtendedDto;
        /// <summary>
        /// Null until PerformOperation runs; afterwards it refers to the DAO's list, which may be
        /// empty.
        /// </summary>
        private List<BajaExtendedDto> listBajaExtendedDto;

        public SistEjecutarAntesCierreMesCmd(BajaExtendedDto dto)
        {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistEjecutarAntesCierreMesCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return bajaExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        //Validamos los datos de entrada
        protected override bool IsValidInput()
        {
            return true;
        }

        //Ejecutamos la operación en la base de datos
        protected override bool PerformOperation()
        {
            bool bres = false;

            BajasDao dao;
            dao = new BajasDao(sqlConnection, sqlTransaction);
            listBajaExtendedDto = dao.SEARCH_BAJAS_BY_MES_ESTATUS(bajaExtendedDto);
            // An empty list gives false without adding any validation error; the stored list is
            // still available through the getter.
            if (listBajaExtendedDto.Count > 0)
            {
                bres = true;
            }
            else
            {
                bres = false;
            }
            
            return bres;
        }

        public List<BajaExtendedDto> GetResultNinosSinSalida()
        {
            return listBajaExtendedDto;
        }
    }
}
