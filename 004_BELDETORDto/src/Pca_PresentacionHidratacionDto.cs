/*
 * Describes hydration service for one dish: bottle and cup counts and an update time, under its
 * own key. Every field is a value type, so StartNullDto has nothing to clear and the copy
 * constructor yields an independent instance.
 */
using System;

namespace BELDETOR.Dto
{
    public class Pca_PresentacionHidratacionDto : AbstractDto
    {
        private int icvePresentacionHidratacion = 0;
        private int icveCatPlatillo = 0;
        private int inumeroBiberones = 0;
        private int inumeroTazas = 0;
        /// <summary>
        /// Holds the creation time on default construction; the full constructor replaces it with
        /// the given value.
        /// </summary>
        private DateTime dactualizacion = DateTime.Now;

        #region Constructores
        public Pca_PresentacionHidratacionDto()
        {
        }

        /// <summary>
        /// Stores the counts as given, with no range check, so negative bottle or cup counts are
        /// accepted.
        /// </summary>
        public Pca_PresentacionHidratacionDto(
            int icvePresentacionHidratacion,
            int icveCatPlatillo,
            int inumeroBiberones,
            int inumeroTazas,
            DateTime dactualizacion
            )
        {
            this.icvePresentacionHidratacion = icvePresentacionHidratacion;
            this.icveCatPlatillo = icveCatPlatillo;
            this.inumeroBiberones = inumeroBiberones;
            this.inumeroTazas = inumeroTazas;
            this.dactualizacion = dactualizacion;
        }

        public Pca_PresentacionHidratacionDto(Pca_PresentacionHidratacionDto dto)
        {
            this.icvePresentacionHidratacion = dto.icvePresentacionHidratacion;
            this.icveCatPlatillo = dto.icveCatPlatillo;
            this.inumeroBiberones = dto.inumeroBiberones;
            this.inumeroTazas = dto.inumeroTazas;
            this.dactualizacion = dto.dactualizacion;
        }
        #endregion

        #region Metodos
        public int iCvePresentacionHidratacion
        {
            get { return icvePresentacionHidratacion; }
            set { icvePresentacionHidratacion = value; }
        }

        public int iCveCatPlatillo
        {
            get { return icveCatPlatillo; }
            set { icveCatPlatillo = value; }
        }

        public int iNumeroBiberones
        {
            get { return inumeroBiberones; }
            set { inumeroBiberones = value; }
        }

        public int iNumeroTazas
        {
            get { return inumeroTazas; }
            set { inumeroTazas = value; }
        }

        public DateTime dActualizacion
        {
            get { return dactualizacion; }
            set { dactualizacion = value; }
        }

        /// <summary>
        /// For example, key 1, dish 10, 2 bottles and 3 cups give the base text, then '1|10|2|3|',
        /// then the date in the current culture's format and a final '|'.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iCvePresentacionHidratacion.ToString() + "|";
            salida += iCveCatPlatillo.ToString() + "|";
            salida += iNumeroBiberones.ToString() + "|";
            salida += iNumeroTazas.ToString() + "|";
            salida += dActualizacion.ToString() + "|";
            return salida;
        }

        /// <summary>
        /// Nothing is set here: all five fields are non-nullable value types.
        /// </summary>
        public override void StartNullDto()
        {
        }
        #endregion
    }
}
