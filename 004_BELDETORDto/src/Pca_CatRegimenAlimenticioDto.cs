/*
 * Holds a short key, a description, an optional period key, four int values (iMesInicial,
 * iDiaInicial, iMesFinal, iDiaFinal) and a deleted flag. It also carries a related
 * Pca_PeriodoRepeticionMenu object and four lists of related DTOs. Every member is an
 * auto-property with no validation, and ToString prints only the scalar values, leaving the object
 * and the lists out.
 */
using System;
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatRegimenAlimenticioDto : AbstractDto
    {
        #region Accesors

        public short iCveCatRegimenAlimenticio { get; set; }

        public String cDescripcion { get; set; }

        public Nullable<short> iCvePeriodoRepeticionMenu { get; set; }

        public int iMesInicial { get; set; }

        public int iDiaInicial { get; set; }

        public int iMesFinal { get; set; }

        public int iDiaFinal { get; set; }

        public bool bEliminado { get; set; }

        public Pca_PeriodoRepeticionMenu Pca_PeriodoRepeticionMenu { get; set; }

        /// <summary>
        /// The four lists start null, because the only constructor sets nothing. Callers must
        /// create a list before adding items to it.
        /// </summary>
        public List<Pca_HorarioAlimentacionDto> Lista_Pca_HorarioAlimentacionDto { get; set; }

        public List<Pca_MenuDto> Lista_Pca_MenuDto { get; set; }

        public List<Pca_MinutaDesarrollada_DetalleDto> Lista_Pca_MinutaDesarrollada_DetalleDto { get; set; }

        public List<Pca_MenuPlatilloDesarrolladoDto> Lista_Pca_MenuPlatilloDesarrollado { get; set; }

        #endregion
        #region Constructors
        public Pca_CatRegimenAlimenticioDto() { }

        #endregion
        /// <summary>
        /// A null iCvePeriodoRepeticionMenu prints as empty, so an unset period shows as two
        /// adjacent pipes right after the description.
        /// </summary>
        public override string ToString()
        {
            String str = "";
            str += base.ToString();
            str += this.iCveCatRegimenAlimenticio + "|";
            str += this.cDescripcion + "|";
            str += this.iCvePeriodoRepeticionMenu + "|";
            str += this.iMesInicial + "|";
            str += this.iDiaInicial + "|";
            str += this.iMesFinal + "|";
            str += this.iDiaFinal + "|";
            str += this.bEliminado + "|";
            return str;

        }
    }
}
