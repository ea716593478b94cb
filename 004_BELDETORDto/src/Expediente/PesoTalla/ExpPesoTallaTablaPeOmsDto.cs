/*
 * Represents one row of a reference table keyed by fmeses, fdias and fcm, with nine threshold
 * columns running from femaciacions4 to fobesidad4 plus a description text. Rows are built empty,
 * from positional arguments, or as a copy, and ToString writes every column after the base text
 * separated by pipes. No comparison or classification happens here; the class only stores and
 * prints the values.
 */
namespace BELDETOR.Dto.Expediente.PesoTalla
{
    public class ExpPesoTallaTablaPeOmsDto : AbstractDto
    {
        /// <summary>
        /// All columns are float and start at 0; the description starts as an empty string.
        /// </summary>
        private float fmeses = 0;
        private float fdias = 0;
        private float fcm = 0;
        private float femaciacions4 = 0;
        private float femaciacions3 = 0;
        private float femaciacions2 = 0;
        private float fnormal1 = 0;
        private float fideal = 0;
        private float fnormal = 0;
        private float fsobrepeso2 = 0;
        private float fobesidad3 = 0;
        private float fobesidad4 = 0;
        private string sdsdescripcionpeso = "";

        public ExpPesoTallaTablaPeOmsDto()
        {
        }

        /// <summary>
        /// Reads the source's private fields; a null dto throws NullReferenceException.
        /// </summary>
        public ExpPesoTallaTablaPeOmsDto(ExpPesoTallaTablaPeOmsDto dto)
        {
            this.fmeses = dto.fmeses;
            this.fdias = dto.fdias;
            this.fcm = dto.fcm;
            this.femaciacions4 = dto.femaciacions4;
            this.femaciacions3 = dto.femaciacions3;
            this.femaciacions2 = dto.femaciacions2;
            this.fnormal1 = dto.fnormal1;
            this.fideal = dto.fideal;
            this.fnormal = dto.fnormal;
            this.fsobrepeso2 = dto.fsobrepeso2;
            this.fobesidad3 = dto.fobesidad3;
            this.fobesidad4 = dto.fobesidad4;
            this.sdsdescripcionpeso = dto.sdsdescripcionpeso;
        }

        /// <summary>
        /// fmeses and fdias arrive as int and widen to float, so this path stores whole numbers
        /// only: for example, 6 becomes 6.0f. Fractional values need the fMeses or fDias setters.
        /// Arguments map by position, so fnomarl1 fills fnormal1 and fnomral fills fnormal.
        /// </summary>
        public ExpPesoTallaTablaPeOmsDto(int fmeses, int fdias, float fcm, float femaciacions4, float femaciacions3, 
            float femaciacions2, float fnomarl1, float fideal, float fnomral, float fsobrepeso2, float fobesidad3,
            float  fobesidad4, string sdsdescripcionpeso)
        {
            this.fmeses = fmeses;
            this.fdias = fdias;
            this.fcm = fcm;
            this.femaciacions4 = femaciacions4;
            this.femaciacions3 = femaciacions3;
            this.femaciacions2 = femaciacions2;
            this.fnormal1 = fnomarl1;
            this.fideal = fideal;
            this.fnormal = fnomral;
            this.fsobrepeso2 = fsobrepeso2;
            this.fobesidad3 = fobesidad3;
            this.fobesidad4 = fobesidad4;
            this.sdsdescripcionpeso = sdsdescripcionpeso;
        }

        public float fMeses
        {
            get { return fmeses; }
            set { fmeses = value; }
        }

        public float fDias
        {
            get { return fdias; }
            set { fdias = value; }
        }

        public float fCm
        {
            get { return fcm; }
            set { fcm = value; }
        }

        public float fEmaciacionS4
        {
            get { return femaciacions4; }
            set { femaciacions4 = value; }
        }

        public float fEmaciacionS3
        {
            get { return femaciacions3; }
            set { femaciacions3 = value; }
        }

        public float fEmaciacionS2
        {
            get { return femaciacions2; }
            set { femaciacions2 = value; }
        }

        public float fNormal1
        {
            get { return fnormal1; }
            set { fnormal1 = value; }
        }

        public float fIdeal
        {
            get { return fideal; }
            set { fideal = value; }
        }

        public float fNormal
        {
            get { return fnormal; }
            set { fnormal = value; }
        }

        public float fSobrePeso2
        {
            get { return fsobrepeso2; }
            set { fsobrepeso2 = value; }
        }

        public float fObesidad3
        {
            get { return fobesidad3; }
            set { fobesidad3 = value; }
        }

        public float fObesidad4
        {
            get { return fobesidad4; }
            set { fobesidad4 = value; }
        }

        public string sDsDescripcionPeso
        {
            get { return sdsdescripcionpeso; }
            set { sdsdescripcionpeso = value; }
        }

        /// <summary>
        /// salida is assigned from base.ToString() rather than appended to, which has the same
        /// effect because it starts empty. Each float goes through float.ToString() with the
        /// current culture, so 12.5 prints as "12,5" under a culture with a comma decimal
        /// separator; code that parses this line must use the same culture. Thirteen values follow
        /// the base text, each ending in a pipe.
        /// </summary>
        public override string ToString()
        {
            string salida = "";

            salida = base.ToString();
            salida = salida + this.fMeses.ToString() + "|";
            salida = salida + this.fDias.ToString() + "|";
            salida = salida + this.fCm.ToString() + "|";
            salida = salida + this.fEmaciacionS4.ToString() + "|";
            salida = salida + this.fEmaciacionS3.ToString() + "|";
            salida = salida + this.fEmaciacionS2.ToString() + "|";
            salida = salida + this.fNormal1.ToString() + "|";
            salida = salida + this.fIdeal.ToString() + "|";
            salida = salida + this.fNormal.ToString() + "|";
            salida = salida + this.fSobrePeso2.ToString() + "|";
            salida = salida + this.fObesidad3.ToString() + "|";
            salida = salida + this.fObesidad4.ToString() + "|";
            salida = salida + this.sDsDescripcionPeso + "|";
            return salida;
        }

    }
}
