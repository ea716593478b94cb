/*
 * Works out a child's bottle and ration figures by CURP, provided the child is not already on the
 * special-formula and breast-milk list. Validation counts existing entries through
 * Pca_NinoTipoLacteoDao and rejects any count above zero with a message. The operation then asks
 * GET_TOMAS_RACION_BY_CURP for the figures and keeps the returned DTO for
 * GetResultBiberonesRacionNino. Nothing is written, and the command is not transactional.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaCalcularBiberonesRacionNinoCmd : AbstractCmd
    {
        private Pca_NinoTipoLacteoDto Pca_NinoTipoLacteoDto;
        private Pca_NinoTipoLacteoDto resultPca_NinoTipoLacteoDto;

        public PlacaCalcularBiberonesRacionNinoCmd(Pca_NinoTipoLacteoDto dto)
        {
            this.Pca_NinoTipoLacteoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaCalcularBiberonesRacionNinoCmd";
        }

        protected override string GetArgumentString()
        {
            return Pca_NinoTipoLacteoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Any existing entry, even one, blocks the calculation and adds the "already registered"
        /// message.
        /// </summary>
        protected override bool IsValidInput()
        {
            bool bResult = true;
            Pca_NinoTipoLacteoDao pca_NinoTipoLacteoDao = new Pca_NinoTipoLacteoDao(sqlConnection, sqlTransaction);
            int iCantidad = pca_NinoTipoLacteoDao.COUNT_EXISTS_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto);
    
            if (iCantidad > 0)
            {
                this.AddValidationError("El menor ya se encuentra registrado en la lista de fórmula láctea especial y leche materna.");
                bResult = false;
            }
            
            return bResult;
        }

        /// <summary>
        /// A null DAO result is treated as "not a candidate": a validation error is added and false
        /// is returned. Any non-null DTO counts as success.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResult = false;
            Pca_NinoTipoLacteoDao pca_NinoTipoLacteoDao = new Pca_NinoTipoLacteoDao(sqlConnection, sqlTransaction);

            resultPca_NinoTipoLacteoDto = pca_NinoTipoLacteoDao.GET_TOMAS_RACION_BY_CURP(Pca_NinoTipoLacteoDto);

            if (resultPca_NinoTipoLacteoDto != null)
            {
                bResult = true;
            }
            else
            {
                this.AddValidationError("El menor no es candidato.");
                bResult = false;
            }

            return bResult;
        }

        /// <summary>
        /// Null before PerformOperation, or when the child was not a candidate.
        /// </summary>
        public Pca_NinoTipoLacteoDto GetResultBiberonesRacionNino()
        {
            return resultPca_NinoTipoLacteoDto;
        }
    }
}
