/*
 * Lists the children registered for special formula or breast milk that match the given DTO, using
 * Pca_NinoTipoLacteoDao.SEARCH_NINO_FORMULA_LECHE_MATERNA outside a transaction. The extended rows
 * are kept for GetResultFormulaLecheMaterna.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.CalcularFormulasLacteas
{
    public class PlacaBuscarFormulaLecheMaternaCmd : AbstractCmd
    {
        private Pca_NinoTipoLacteoDto Pca_NinoTipoLacteoDto;
        private List<Pca_NinoTipoLacteoExtendedDto> listPcaNinoTipoLacteo;

        public PlacaBuscarFormulaLecheMaternaCmd(Pca_NinoTipoLacteoDto dto)
        {
            this.Pca_NinoTipoLacteoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PlacaBuscarFormulaLecheMaternaCmd";
        }

        protected override string GetArgumentString()
        {
            return Pca_NinoTipoLacteoDto.ToString();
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
        /// A non-empty list makes the command succeed. No match returns false, yet the empty list
        /// stays available to the caller.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = false;
            Pca_NinoTipoLacteoDao pca_NinoTipoLacteoDao = new Pca_NinoTipoLacteoDao(sqlConnection, sqlTransaction);
            listPcaNinoTipoLacteo = pca_NinoTipoLacteoDao.SEARCH_NINO_FORMULA_LECHE_MATERNA(Pca_NinoTipoLacteoDto);

            if (listPcaNinoTipoLacteo.Count > 0)
                bResultado = true;
            else
                bResultado = false;

            return bResultado;
        }

        /// <summary>
        /// Returns null until PerformOperation has run.
        /// </summary>
        public List<Pca_NinoTipoLacteoExtendedDto> GetResultFormulaLecheMaterna()
        {
            return listPcaNinoTipoLacteo;
        }
    }
}
