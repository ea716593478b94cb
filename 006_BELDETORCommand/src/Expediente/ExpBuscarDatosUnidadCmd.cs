/*
 * Reads a unit's data, completes it with the description of its locality, and then loads a
 * start-date record. PerformOperation succeeds only when both the unit and the locality are found.
 * The start-date query runs only on that path, so GetResultsUnidadFechaInicio stays null
 * otherwise. Every query shares the command's connection and transaction.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarDatosUnidadCmd : AbstractCmd
    {
        UnidadDto unidadDto;
        UnidadExtendedDto resultUnidadDto;
        UnidadDto unidadfechaDto;

        public ExpBuscarDatosUnidadCmd(UnidadDto dto)
        {
            this.unidadDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarDatosUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return this.unidadDto.ToString();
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

            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
            resultUnidadDto = unidadDao.GET_DATOS_UNIDAD(unidadDto);

            if (resultUnidadDto != null)
            {        
                LocalidadDao localidadDao = new LocalidadDao(this.sqlConnection, this.sqlTransaction);
                LocalidadDto localidadDto = new LocalidadDto();
                // The locality keys come from the input dto, not from the unit row returned by
                // GET_DATOS_UNIDAD.
                localidadDto.sCveDelegacion = unidadDto.sCveDelegacion;
                localidadDto.sCveLocalidad = unidadDto.sCveLocalidad;
                localidadDto = localidadDao.GET_LOCALIDAD(localidadDto);

                if (localidadDto != null)
                {
                    // Writes into the returned unit, so GetResultDatosUnidad carries the locality
                    // text.
                    resultUnidadDto.sDescLocalidad = localidadDto.sDescripcion;
                      unidadfechaDto=  FechaInicio();
                    x = true;
                }
                else
                {
                    // The unit row stays in resultUnidadDto even though the command reports false.
                    x = false;
                }
            }
            else
            {
                x = false;
            }

            return x;
        }
        /// <summary>
        /// Runs GET_FECHA_INICIO with no filter, so its result does not depend on which unit was
        /// searched.
        /// </summary>
        private UnidadDto FechaInicio()
        {
             UnidadDto x = new UnidadDto();
            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);

            x = unidadDao.GET_FECHA_INICIO();

            return x;
        }

        public UnidadExtendedDto GetResultDatosUnidad()
        {
            return this.resultUnidadDto;
        }
        public UnidadDto GetResultsUnidadFechaInicio()
        {
            return this.unidadfechaDto;
        }
    }
}
