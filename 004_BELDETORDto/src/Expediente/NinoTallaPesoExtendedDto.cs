/*
 * Extends NinoTallaPesoDto with 22 more fields: fourteen strings, five dates, two decimals and one
 * flag, each behind a plain get/set property. The copy constructor hands dto to the base copy
 * constructor first and then copies its own fields, so both layers are duplicated. ToString
 * appends the 22 values to whatever the base ToString returns, each followed by a pipe, in an
 * order that differs from the field order. No value is computed here; every field holds only what
 * callers set.
 */
using System;
namespace BELDETOR.Dto.Expediente
{
    public class NinoTallaPesoExtendedDto : NinoTallaPesoDto
    {
        private string sedad = "";
        /// <summary>
        /// The five DateTime fields default to DateTime.Now, taken when the instance is built. An
        /// unset date therefore shows the creation moment rather than an empty value.
        /// </summary>
        private DateTime dfechaNacimiento = DateTime.Now;
        private string snombreNino = "";
        private string ssala = "";
        private string smes = "";
        private DateTime dfechaInicio = DateTime.Now;
        private DateTime dfechaFin = DateTime.Now;
        /// <summary>
        /// Both decimals start at 0.0m. Nothing here computes nimc from the weight and height
        /// strings, so it stays 0.0 unless a caller sets it.
        /// </summary>
        private decimal npesoPerinatal = 0.0m;
        private string stalla = "";
        private string speso = "";
        private DateTime dfechaUltimaMedicion = DateTime.Now;
        private string scveNumeroSala = "";
        private string scveDelegacion = "";
        private string scveLocalidad = "";
        private decimal nimc = 0.0m;
        private DateTime dfechaprogramada = DateTime.Now;
        private string saccionesp = "";
        private string saccionest = "";
        private string smesescumplidos = "";
        private string sdescripcionpeso = "";
        private string sdescripciontalla = "";
        /// <summary>
        /// Defaults to false and is not derived from dfechaNacimiento here, so callers must set it
        /// themselves.
        /// </summary>
        private bool bmayor2A = false;
        /// <summary> Constructor normal
        ///
        /// </summary>		
        public NinoTallaPesoExtendedDto() : base() { }

        /// <summary>
        /// Constructor de copia
        /// </summary>
        /// <param name="dto"></param>
        public NinoTallaPesoExtendedDto(NinoTallaPesoExtendedDto dto) : base(dto)
        {
            // By the time these lines run, base(dto) has handled the inherited part. These 22
            // assignments cover every field declared here, in a different order than declared, so
            // a new field needs its own line added.
            this.sedad = dto.sedad;
            this.dfechaNacimiento = dto.dfechaNacimiento;
            this.snombreNino = dto.snombreNino;
            this.ssala = dto.ssala;
            this.smes = dto.smes;
            this.dfechaInicio = dto.dfechaInicio;
            this.dfechaFin = dto.dfechaFin;
            this.npesoPerinatal = dto.npesoPerinatal;
            this.stalla = dto.stalla;
            this.speso = dto.speso;
            this.dfechaUltimaMedicion = dto.dfechaUltimaMedicion;
            this.scveNumeroSala = dto.scveNumeroSala;
            this.scveDelegacion = dto.scveDelegacion;
            this.scveLocalidad = dto.scveLocalidad;
            this.nimc = dto.nimc;
            this.dfechaprogramada = dto.dfechaprogramada;
            this.saccionesp = dto.saccionesp;
            this.saccionest = dto.saccionest;
            this.sdescripcionpeso = dto.sdescripcionpeso;
            this.sdescripciontalla = dto.sdescripciontalla;
            this.smesescumplidos = dto.smesescumplidos;
            this.bmayor2A = dto.bmayor2A;
        }

        /// <summary> Property sMesesCumplidos (string)
        /// 
        /// </summary>
        public string sMesesCumplidos
        {
            get { return smesescumplidos; }
            set { smesescumplidos = value; }
        }

        /// <summary> Property sAccionesP (string)
        /// 
        /// </summary>
        public string sAccionesP
        {
            get { return saccionesp; }
            set { saccionesp = value; }
        }

        /// <summary> Property sAccionesT (string)
        /// 
        /// </summary>
        public string sAccionesT
        {
            get { return saccionest; }
            set { saccionest = value; }
        }

        /// <summary> Property nImc (decimal)
        /// 
        /// </summary>
        public decimal nImc
        {
            // Returns the stored decimal with its scale, so 18.25m prints as "18.25" under a
            // culture that uses a dot separator.
            get { return nimc; }
            set { nimc = value; }
        }

        /// <summary> Property dFechaProgramada (DateTime)
        /// 
        /// </summary>
        public DateTime dFechaProgramada
        {
            get { return dfechaprogramada; }
            set { dfechaprogramada = value; }
        }

        /// <summary> Property sEdad (string)
        /// 
        /// </summary>
        public string sEdad
        {
            get { return sedad; }
            set { sedad = value; }
        }

        /// <summary> Property dFechaNacimiento (DateTime)
        /// 
        /// </summary>
        public DateTime dFechaNacimiento
        {
            get { return dfechaNacimiento; }
            set { dfechaNacimiento = value; }
        }

        /// <summary> Property sNombreNino (string)
        /// 
        /// </summary>
        public string sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }

        /// <summary> Property sSala (string)
        /// 
        /// </summary>
        public string sSala
        {
            get { return ssala; }
            set { ssala = value; }
        }

        /// <summary> Property sMes (string)
        /// 
        /// </summary>
        public string sMes
        {
            get { return smes; }
            set { smes = value; }
        }

        /// <summary> Property dFechaInicio (DateTime)
        /// 
        /// </summary>
        public DateTime dFechaInicio
        {
            get { return dfechaInicio; }
            set { dfechaInicio = value; }
        }

        /// <summary> Property dFechaFin (DateTime)
        /// 
        /// </summary>
        public DateTime dFechaFin
        {
            get { return dfechaFin; }
            set { dfechaFin = value; }
        }

        /// <summary> Property nPesoPerinatal (decimal)
        /// 
        /// </summary>
        public decimal nPesoPerinatal
        {
            get { return npesoPerinatal; }
            set { npesoPerinatal = value; }
        }

        /// <summary> Property sTalla (string)
        /// 
        /// </summary>
        public string sTalla
        {
            get { return stalla; }
            set { stalla = value; }
        }

        /// <summary> Property sPeso (string)
        /// 
        /// </summary>
        public string sPeso
        {
            get { return speso; }
            set { speso = value; }
        }

        /// <summary> Property dFechaUltimaMedicion (DateTime)
        /// 
        /// </summary>
        public DateTime dFechaUltimaMedicion
        {
            get { return dfechaUltimaMedicion; }
            set { dfechaUltimaMedicion = value; }
        }

        /// <summary> Property sCveNumeroSala (string)
        /// 
        /// </summary>
        public string sCveNumeroSala
        {
            get { return scveNumeroSala; }
            set { scveNumeroSala = value; }
        }

        /// <summary> Property sCveDelegacion (string)
        /// 
        /// </summary>
        public string sCveDelegacion
        {
            get { return scveDelegacion; }
            set { scveDelegacion = value; }
        }

        /// <summary> Property sCveLocalidad (string)
        /// 
        /// </summary>
        public string sCveLocalidad
        {
            get { return scveLocalidad; }
            set { scveLocalidad = value; }
        }

        /// <summary> Property sDescripcionPeso (string)
        /// 
        /// </summary>
        public string sDescripcionPeso
        {
            get { return sdescripcionpeso; }
            set { sdescripcionpeso = value; }
        }

        /// <summary> Property sDescripcionTalla (string)
        /// 
        /// </summary>
        public string sDescripcionTalla
        {
            get { return sdescripciontalla; }
            set { sdescripciontalla = value; }
        }

        /// <summary> Property bMayor2A (bool)
        /// 
        /// </summary>
        public bool bMayor2A
        {
            get { return bmayor2A; }
            set { bmayor2A = value; }
        }
        /// <summary> Método que regresa la información del objeto en forma de tabla.
        /// 
        /// </summary>
        public override string ToString()
        {
            // Starts from base.ToString(), so the inherited fields come first, followed by the
            // fields of this class.
            string s = "";
            s = s + base.ToString();
            // sMesesCumplidos and sEdad are concatenated directly, so a null value just becomes
            // empty text.
            s = s + this.sMesesCumplidos + "|";
            s = s + this.sEdad + "|";
            // ToShortDateString prints only the date, in the current culture's short pattern, and
            // drops the time.
            s = s + this.dFechaNacimiento.ToShortDateString() + "|";
            // Calling .ToString() on a null string throws NullReferenceException. sNombreNino,
            // sSala, sMes, sPeso, sTalla, sCveNumeroSala, sCveDelegacion and sCveLocalidad must
            // therefore be non-null when this method runs; their "" defaults meet that rule.
            s = s + this.sNombreNino.ToString() + "|";
            s = s + this.sSala.ToString() + "|";
            s = s + this.sMes.ToString() + "|";
            s = s + this.dFechaInicio.ToShortDateString() + "|";
            s = s + this.dFechaFin.ToShortDateString() + "|";
            // The decimal prints with the current culture's separator; 0.0m gives "0.0" or "0,0".
            s = s + this.nPesoPerinatal.ToString() + "|";
            // sPeso is written before sTalla even though sTalla is declared first, and a reader of
            // the line must follow this order.
            s = s + this.sPeso.ToString() + "|";
            s = s + this.sTalla.ToString() + "|";
            // Unlike the other four dates, this one uses ToString(), so it prints both date and
            // time.
            s = s + this.dFechaUltimaMedicion.ToString() + "|";
            s = s + this.sCveNumeroSala.ToString() + "|";
            s = s + this.sCveDelegacion.ToString() + "|";
            s = s + this.sCveLocalidad.ToString() + "|";
            s = s + this.dFechaProgramada.ToShortDateString() + "|";
            // sAccionesP, sAccionesT and the two descriptions are concatenated directly, so null
            // prints as empty text instead of throwing.
            s = s + this.sAccionesP + "|";
            s = s + this.sAccionesT + "|";
            s = s + this.nImc.ToString() + "|";
            s = s + this.sDescripcionPeso + "|";
            s = s + this.sDescripcionTalla + "|";
            // The flag prints as "True" or "False" and, like every field, ends with a pipe, so the
            // line always finishes with "|".
            s = s + this.bMayor2A + "|";
            return s;
        }

    }
}
