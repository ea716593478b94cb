/*
 * Data carrier for a child's withdrawal record: a sequence number, the child's CURP, withdrawal
 * and re-entry dates, type and reason keys, remarks and a send flag. Every value is nullable, so
 * an instance can be filled from the full-value constructor, copied from another instance, or set
 * to an all-null blank state with StartNullDto. ToString appends these values to the base class
 * text as one pipe-delimited line.
 */
using System;

namespace BELDETOR.Dto
{
    public class BajaDto : AbstractDto
    {
        private int? iconsecutivo;
        // Clave Única de Registro CURP del niño baja.
        private string scURPNino;
        // Fecha de Reingreso.
        private DateTime? dfechaReingreso;
        // Fecha de Baja.
        private DateTime? dfechaBaja;
        // Clave del tipo de baja.
        private string scveTipoBaja;
        // Clave del motivo de baja.
        private string scveMotivoBaja;
        // Observaciones
        private string sobservaciones;


        /// <summary>
        /// Starts as false rather than null, so an instance made with the parameterless constructor
        /// has bEnviar false. Only StartNullDto sets it to null.
        /// </summary>
        private bool? benviar = false;

        public BajaDto() { }

        /// <summary>
        /// The value parameters are non-nullable, so the number, both dates and the flag always get
        /// a value here. The strings may still be null.
        /// </summary>
        public BajaDto(int consecutivo, string CURPNino, DateTime fechaReingreso, DateTime fechaBaja,
            string cveTipoBaja, string cveMotivoBaja, string observaciones, bool benviar)
        {
            this.iConsecutivo = consecutivo;
            this.sCURPNino = CURPNino;
            this.dFechaReingreso = fechaReingreso;
            this.dFechaBaja = fechaBaja;
            this.sCveTipoBaja = cveTipoBaja;
            this.sCveMotivoBaja = cveMotivoBaja;
            this.sObservaciones = observaciones;
            this.benviar = benviar;
        }

        /// <summary>
        /// Copies field by field through the properties. Passing null throws NullReferenceException
        /// at the first read.
        /// </summary>
        public BajaDto(BajaDto dto)
        {
            this.iConsecutivo = dto.iConsecutivo;
            this.sCURPNino = dto.sCURPNino;
            this.dFechaReingreso = dto.dFechaReingreso;
            this.dFechaBaja = dto.dFechaBaja;
            this.sCveTipoBaja = dto.sCveTipoBaja;
            this.sCveMotivoBaja = dto.sCveMotivoBaja;
            this.sObservaciones = dto.sObservaciones;
            this.benviar = dto.benviar;
        }

        public int? iConsecutivo
        {
            get { return iconsecutivo; }
            set { iconsecutivo = value; }
        }

        public string sCURPNino
        {
            get { return scURPNino; }
            set { scURPNino = value; }
        }

        public DateTime? dFechaReingreso
        {
            get { return dfechaReingreso; }
            set { dfechaReingreso = value; }
        }

        public DateTime? dFechaBaja
        {
            get { return dfechaBaja; }
            set { dfechaBaja = value; }
        }

        public string sCveTipoBaja
        {
            get { return scveTipoBaja; }
            set { scveTipoBaja = value; }
        }

        public string sCveMotivoBaja
        {
            get { return scveMotivoBaja; }
            set { scveMotivoBaja = value; }
        }

        public string sObservaciones
        {
            get { return sobservaciones; }
            set { sobservaciones = value; }
        }

        public bool? bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }

        /// <summary>
        /// Every field, the last included, is followed by "|", and null values add nothing. For
        /// example, with iConsecutivo 5, bEnviar false and everything else null, the base text is
        /// followed by "5|||||||False|". Dates use ToShortDateString, so their format follows the
        /// current culture.
        /// </summary>
        public override string ToString()
        {
            string str = "";
            str += base.ToString();
            str += iConsecutivo.ToString() + "|";
            str += sCURPNino + "|";
            str += (dFechaReingreso.HasValue ? dFechaReingreso.Value.ToShortDateString() : "") + "|";
            str += (dFechaBaja.HasValue ? dFechaBaja.Value.ToShortDateString() : "") + "|";
            str += sCveTipoBaja + "|";
            str += sCveMotivoBaja + "|";
            str += sObservaciones + "|";
            str += bEnviar + "|";
            return str;
        }

        /// <summary>
        /// Sets every field to null, bEnviar included, unlike its false default.
        /// </summary>
        public override void StartNullDto()
        {
            iConsecutivo = null;
            sCURPNino = null;
            dFechaReingreso = null;
            dFechaBaja = null;
            sCveTipoBaja = null;
            sCveMotivoBaja = null;
            sObservaciones = null;
            bEnviar = null;
        }
    }
}
