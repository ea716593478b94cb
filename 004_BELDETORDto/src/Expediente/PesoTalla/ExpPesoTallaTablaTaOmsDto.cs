/*
 * Holds one table row of two integers, imeses and idias, and nine float values. Data enters
 * through the eleven-argument constructor, the copy constructor or the setters, and ToString
 * writes all eleven in declaration order. No relation among the float values, such as ascending
 * order, is checked.
 */
using System;

namespace BELDETOR.Dto.Expediente.PesoTalla
{
    public class ExpPesoTallaTablaTaOmsDto : AbstractDto
    {
        #region Atributes
        /// <summary>
        /// Both integers default to 0 and accept any int, including negatives.
        /// </summary>
        int imeses = 0,
        idias = 0;
        /// <summary>
        /// These nine declarations follow the same order as the eleven-argument constructor's
        /// parameters and the ToString output; keep all three in step when adding a value.
        /// </summary>
        float fbaja_sev1 = 0.0f,
        fbaja_sev2  = 0.0f,
        fbaja =0.0f,
        fnormal1 = 0.0f,
        fideal = 0.0f,
        fnormal2 = 0.0f,
        fnormal3 = 0.0f,
        falta1 = 0.0f,
        falta2 = 0.0f;
        #endregion

        #region Constructors
        public ExpPesoTallaTablaTaOmsDto()
        {
        }

        /// <summary>
        /// A null dto throws NullReferenceException on the first field read. The values are copied
        /// field by field, so later changes to dto do not reach this instance.
        /// </summary>
        public ExpPesoTallaTablaTaOmsDto(ExpPesoTallaTablaTaOmsDto dto)
        {   this.imeses = dto.imeses;
            this.idias = dto.idias;
            this.fbaja_sev1 = dto.fbaja_sev1;
            this.fbaja_sev2 = dto.fbaja_sev2;
            this.fbaja = dto.fbaja;
            this.fnormal1 = dto.fnormal1;
            this.fideal = dto.fideal;
            this.fnormal2 = dto.fnormal2;
            this.fnormal3 = dto.fnormal3;
            this.falta1 = dto.falta1;
            this.falta2 = dto.falta2;
        }

        /// <summary>
        /// Nine parameters share the float type, so swapping two arguments still compiles and
        /// silently stores the values in the wrong fields.
        /// </summary>
        public ExpPesoTallaTablaTaOmsDto(int imeses, int idias, float fbaja_sev1, float fbaja_sev2, float fbaja, float fnormal1, float fideal, float fnormal2, float fnormal3, float falta1, float falta2)
        {   this.imeses = imeses;
            this.idias = idias;
            this.fbaja_sev1 = fbaja_sev1;
            this.fbaja_sev2 = fbaja_sev2;
            this.fbaja = fbaja;
            this.fnormal1 = fnormal1;
            this.fideal = fideal;
            this.fnormal2 = fnormal2;
            this.fnormal3 = fnormal3;
            this.falta1 = falta1;
            this.falta2 = falta2;
        }
        #endregion

        #region Properties
        public int iMeses
        {
            get { return this.imeses; }
            set { this.imeses = value; }
        }

        public int iDias
        {
            get { return this.idias; }
            set { this.idias = value; }
        }

        public float fBaja_Sev1
        {
            get { return this.fbaja_sev1; }
            set { this.fbaja_sev1 = value; }
        }

        public float fBaja_Sev2
        {
            get { return this.fbaja_sev2; }
            set { this.fbaja_sev2 = value; }
        }

        public float fBaja
        {
            get { return this.fbaja; }
            set { this.fbaja = value; }
        }

        public float fNormal1
        {
            get { return this.fnormal1; }
            set { this.fnormal1 = value; }
        }

        public float fIdeal
        {
            get { return this.fideal; }
            set { this.fideal = value; }
        }

        public float fNormal2
        {
            get { return this.fnormal2; }
            set { this.fnormal2 = value; }
        }

        public float fNormal3
        {
            get { return this.fnormal3; }
            set { this.fnormal3 = value; }
        }

        public float fAlta1
        {
            get { return this.falta1; }
            set { this.falta1 = value; }
        }

        public float fAlta2
        {
            get { return this.falta2; }
            set { this.falta2 = value; }
        }
        #endregion

        #region Utilities
        public override string ToString()
        {
            String str = "";
            // Plain assignment has the same effect as the += used in the other ToString methods
            // here, because str is still empty at this point.
            str = base.ToString();
            // The two integers are read through their fields and the floats through their
            // properties; both paths return the same stored values.
            str += this.imeses.ToString() + "|";
            str += this.idias.ToString() + "|";
            // float.ToString uses the current culture, so 2.5f prints as "2,5" under a culture
            // that uses a comma as its decimal separator.
            str += this.fBaja_Sev1.ToString() + "|";
            str += this.fBaja_Sev2.ToString() + "|";
            str += this.fBaja.ToString() + "|";
            str += this.fNormal1.ToString() + "|";
            str += this.fIdeal.ToString() + "|";
            str += this.fNormal2.ToString() + "|";
            str += this.fNormal3.ToString() + "|";
            str += this.fAlta1.ToString() + "|";
            str += this.fAlta2.ToString() + "|";
            return str;
        }
        #endregion
    }
}
