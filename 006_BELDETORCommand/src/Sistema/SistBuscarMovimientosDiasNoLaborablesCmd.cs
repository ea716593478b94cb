/*
 * Runs BajasDao.SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES outside a transaction, using the
 * BajaExtendedDto given at construction, and keeps the returned list for GetResultBajaExtendedDto.
 * Success means the list is non-empty.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dao;

namespace BELDETOR.Command.Sistema
{
    public class SistBuscarMovimientosDiasNoLaborablesCmd : AbstractCmd
    {
        private BajaExtendedDto bajaExtendedDto;
        /// <summary>
        /// Null until PerformOperation runs; afterwards it holds the DAO's list even when that list
        /// is empty.
        /// </summary>
        private List<BajaExtendedDto> listBajaExtendedDto;

        public SistBuscarMovimientosDiasNoLaborablesCmd(BajaExtendedDto dto)
        {
            bajaExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistBuscarMovimientosDiasNoLaborablesCmd";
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
            listBajaExtendedDto = dao.SEARCH_MOVIMIENTO_DIAS_NO_LABORABLES(bajaExtendedDto);
            // A false return only says that no rows matched. No validation error is added, so
            // callers must not read false as a failed query.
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

        public List<BajaExtendedDto> GetResultBajaExtendedDto()
        {
            return listBajaExtendedDto;
        }
    }
}
