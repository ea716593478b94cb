/*
 * Holds the identifying values of one scheduled evaluation for a child: the sequence number, child
 * key, evaluation type key and description, exam key, combined text and a pair of dates. Values
 * come from an eight-argument constructor, a copy constructor or the setters. ToString writes the
 * base text followed by the eight values in the constructor's argument order, each ending in '|'.
 * The members reuse names from CargaCapturaEvaluacionDto, but the two classes share nothing beyond
 * AbstractDto, so a change in one is not seen in the other.
 */
using System;

namespace BELDETOR.Dto.EvDesarrollo
{
    public class CargaEvaluacionesEmpalmadasDto : AbstractDto
    {
        private string scurpNino = "";
        /// <summary>
        /// Both dates start as DateTime.MinValue, and ToString prints that value in full when they
        /// are never set.
        /// </summary>
        private DateTime dprogramadoDel = new DateTime();
        private DateTime dprogramadoAl = new DateTime();
        private string sdstipoevaluacion = "";
        private string sconcatenado = "";
        private string scveexamen = "";
        private int iconsecutivo = 0;
        private int icvetipoevaluacion = 0;

        public CargaEvaluacionesEmpalmadasDto()
        { }
        
        /// <summary>
        /// Arguments are stored directly. There is no check that programadoDel is not later than
        /// programadoAl, and null strings are kept as null.
        /// </summary>
        public CargaEvaluacionesEmpalmadasDto(int consecutivo, 
                                         string curpNino, 
                                         int cvetipoevaluacion, 
                                         string dstipoevaluacion, 
                                         string cveexamen, 
                                         string concatenado,
                                         DateTime programadoDel,
                                         DateTime programadoAl)
        {
            this.iconsecutivo       = consecutivo;
	        this.scurpNino          = curpNino;
	        this.icvetipoevaluacion = cvetipoevaluacion;
	        this.sdstipoevaluacion  = dstipoevaluacion;
	        this.scveexamen         = cveexamen;
	        this.sconcatenado       = concatenado;
            this.dprogramadoDel     = programadoDel;
            this.dprogramadoAl      = programadoAl;
        }

        /// <summary>
        /// Copies all eight fields in an order different from the declarations. Each assignment is
        /// independent, so the result is the same, and any new field must be added here as well.
        /// </summary>
        public CargaEvaluacionesEmpalmadasDto(CargaEvaluacionesEmpalmadasDto dto)
		    {
            this.scurpNino          = dto.scurpNino;
            this.dprogramadoDel     = dto.dprogramadoDel;
            this.dprogramadoAl      = dto.dprogramadoAl;
            this.sdstipoevaluacion  = dto.sdstipoevaluacion;
            this.sconcatenado       = dto.sconcatenado;
            this.icvetipoevaluacion = dto.icvetipoevaluacion;
            this.scveexamen         = dto.scveexamen;
            this.iconsecutivo       = dto.iconsecutivo;
        }

        public int iConsecutivo
        {
            get { return iconsecutivo; }
            set { this.iconsecutivo = value; }
        }
        public String sCURPNino
        {
            get { return scurpNino; }
            set { this.scurpNino = value; }
        }
        public int iCveTipoEvaluacion
        {
            get { return icvetipoevaluacion; }
            set { this.icvetipoevaluacion = value; }
        }
        public String sDsTipoEvaluacion
        {
            get { return sdstipoevaluacion; }
            set { this.sdstipoevaluacion = value; }
        }
        public String sCveExamen
        {
            get { return scveexamen; }
            set { this.scveexamen = value; }
        }
        public String sConcatenado
        {
            get { return sconcatenado; }
            set { this.sconcatenado = value; }
        }
        public DateTime dProgramadoDel
        {
            get { return dprogramadoDel; }
            set { this.dprogramadoDel = value; }
        }
        public DateTime dProgramadoAl
        {
            get { return dprogramadoAl; }
            set { this.dprogramadoAl = value; }
        }
        /// <summary>
        /// Each value ends with '|'. For example, sequence 4, type 2 and every string empty give
        /// "4||2||||" after the base text, followed by the two dates in the current culture's
        /// general format.
        /// </summary>
        public override string ToString()
        {
            String sSalida = "";
            sSalida = sSalida + base.ToString();
            sSalida = sSalida + this.iConsecutivo.ToString() + "|";
            sSalida = sSalida + this.sCURPNino + "|";
            sSalida = sSalida + this.iCveTipoEvaluacion.ToString() + "|";
            sSalida = sSalida + this.sDsTipoEvaluacion + "|";
            sSalida = sSalida + this.sCveExamen + "|";
            sSalida = sSalida + this.sConcatenado + "|";
            sSalida = sSalida + this.dProgramadoDel.ToString() + "|";
            sSalida = sSalida + this.dProgramadoAl.ToString() + "|";
            return sSalida;
        }
    }
}
