/*
 * Loads a unit's data and then the localidad named by the input's sCveDelegacion and
 * sCveLocalidad. It copies that localidad's description onto the unit result and then loads a
 * start-date record. PerformOperation succeeds only when both the unit and the localidad are
 * found.
 */
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;
using System.Security.Cryptography;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarDatosUnidadCmd : AbstractCmd
    {
        private UnidadDto unidadDto;
        private UnidadExtendedDto resultUnidadDto;
        private UnidadDto unidadfechaDto;

        public ExpBuscarDatosUnidadCmd(UnidadDto dto)
        {
          unidadDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarDatosUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return unidadDto.ToString();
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

          var resultado = false;
          UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
          resultUnidadDto = unidadDao.GET_DATOS_UNIDAD(unidadDto);

          if (resultUnidadDto != null)
          {
            LocalidadDao localidadDao = new LocalidadDao(sqlConnection, sqlTransaction);
            LocalidadDto localidadDto = new LocalidadDto();
            // The localidad keys come from the input unidadDto, not from the unit record returned
            // by the query.
            localidadDto.sCveDelegacion = unidadDto.sCveDelegacion;
            localidadDto.sCveLocalidad = unidadDto.sCveLocalidad;
            localidadDto = localidadDao.GET_LOCALIDAD(localidadDto);
            if (localidadDto != null)
            {
              resultUnidadDto.sDescLocalidad = localidadDto.sDescripcion;
              // The start date is fetched only on the success path. Otherwise
              // GetResultsUnidadFechaInicio returns null.
              unidadfechaDto = FechaInicio();

              resultado = true;
            }
            else
            {
              resultado = false;
            }
          }
          else
          {
            resultado = false;
          }

          return resultado;
        }


        private UnidadDto FechaInicio()
        {
          UnidadDto resultado = new UnidadDto();
          UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
          // GET_FECHA_INICIO takes no arguments, so its result does not depend on which unit was
          // requested. It replaces the empty DTO created above.
          resultado = unidadDao.GET_FECHA_INICIO();

          return resultado;
        
        }



        public UnidadExtendedDto GetResultDatosUnidad()
        {
          return resultUnidadDto;
        }

        public UnidadDto GetResultsUnidadFechaInicio() {
          return unidadfechaDto;
        }
    }
}
