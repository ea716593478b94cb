/*
 * Records a new concentrado execution and then generates the RDS minutas for it inside a
 * transaction. PerformOperation inserts through ConcentradoRacionesDao and re-reads the
 * concentrado dates to find the new key. It then passes that key with the census DTO to
 * MinutaRdsDao. Only when both steps report true does result become true; any false step adds the
 * same validation error and returns false.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaInsEjecucionConcentradoCensoCmd : AbstractCmd
    {
        #region Miembros privados
        //tipos de parametros que recibe el comando en el constructor
        private tbl_Pca_ConcentradoRacionesDto concentradoDto;
        /// <summary>
        /// Census settings passed unchanged to the minuta generation step.
        /// </summary>
        private Pca_CensoExtendedDto dtoCensoParam;

        //valor que retorna el comando
        private bool result = false;
        
        #endregion

        #region Constructor
        public PlacaInsEjecucionConcentradoCensoCmd(tbl_Pca_ConcentradoRacionesDto dto, Pca_CensoExtendedDto censoDto)
        {
            concentradoDto = dto;
            this.bIsEncrypted = true;
            dtoCensoParam = censoDto;
        }
        #endregion

        #region Implementacion clase Abstracta
        protected override string GetName()
        {
            return "PlacaInsEjecicionConcentradoCensoCmd";
        }

        protected override bool IsTransactional()
        {
            // The insert, the date search and the minuta generation all run on the same
            // sqlTransaction.
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override string GetArgumentString()
        {
            return concentradoDto.ToString();
        }

        protected override bool PerformOperation()
        {
            ConcentradoRacionesDao daoConcetrado = new ConcentradoRacionesDao(sqlConnection, sqlTransaction);

            if (daoConcetrado.INSERT_EJECUCION_CONCENTRADO(concentradoDto))
            {
                //obtenemos la clave del concentrado ultimo generado
                List<tbl_Pca_ConcentradoRacionesDto> listConcentradoDto = new List<tbl_Pca_ConcentradoRacionesDto>();
                listConcentradoDto = daoConcetrado.SEARCH_FECHAS_CONCENTRADO();
                tbl_Pca_ConcentradoRacionesDto dtoClaveConcentrado = new tbl_Pca_ConcentradoRacionesDto();
                // Takes the key of the last entry the date search returns, treating it as the
                // concentrado just inserted; the new DTO carries only that key. If the search
                // returned no rows, indexing Count - 1 would throw ArgumentOutOfRangeException.
                dtoClaveConcentrado.iCveConcentradoRaciones = listConcentradoDto[listConcentradoDto.Count - 1].iCveConcentradoRaciones;
                //generación de MDM
                MinutaRdsDao minutaRds = new MinutaRdsDao(sqlConnection, sqlTransaction);

                if (minutaRds.SET_GENERACION_MINUTAS_RDS(dtoClaveConcentrado, dtoCensoParam))
                {
                    result = true;
                    return true;
                }
            }
            // Reached when either the insert or the minuta generation returns false; result then
            // stays false.
            AddValidationError("Ha ocurrido un error al intentar generar el Concentrado de Raciones y Censo por Regímenes, por favor intente nuevamente.");
            return false;
        }

        public bool GetResult()
        {
            return result;
        }
        #endregion
    }
}
