/*
 * Asks UnidadDao.GET_GENERA_PREFACTURA, inside a transaction, for a result DTO built from the unit
 * data given at construction, and keeps it for GetResultPreFactura.
 */
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;
using BELDETOR.Dto;



namespace BELDETOR.Command.Sistema
{
    public class SistGeneraPreFacturaCmd : AbstractCmd
    {
        private UnidadExtendedDto unidadExtendedDto;
        /// <summary>
        /// Null until execution, and still null afterwards when the DAO returns nothing.
        /// </summary>
        private UnidadExtendedDto resultPreFactura;

        public SistGeneraPreFacturaCmd(UnidadExtendedDto dto)
        {
            unidadExtendedDto = dto;
            bIsEncrypted = true;
        }

        //Obtenemos el nombre del comando
        protected override string GetName()
        {
            return "SistGeneraPreFacturaCmd";
        }

        //Identificamos los datos con lo que se ejecutara el comando
        protected override string GetArgumentString()
        {
            return unidadExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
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

            UnidadDao unidad = new UnidadDao(sqlConnection, sqlTransaction);
            resultPreFactura = unidad.GET_GENERA_PREFACTURA(unidadExtendedDto);
            // Success depends only on the DAO returning an object. Its contents are not checked,
            // so a returned DTO with empty fields still counts as true.
            if (resultPreFactura != null)
            {
                bres = true;
            }
            else
            {
                bres = false;
            }
            
            return bres;
        }

        public UnidadExtendedDto GetResultPreFactura()
        {
            return resultPreFactura;
        }
    }
}
