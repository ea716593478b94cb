/*
 * Holds one row of a disability population report: a disability group key and name, a disability
 * key and name, and forty-four integer counters. The counters come in two sets of twenty-two,
 * named Anterior and Actual. Each set pairs a Ninas and a Ninos counter for the same eleven
 * suffixes, LA through PC. Every value is a private field behind a plain property. The copy
 * constructor duplicates all forty-eight fields and ToString emits them in a fixed order, so
 * adding a counter means changing the field, property, copy constructor and ToString together.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    /// <summary>
    /// Derives from AbstractDto, whose ToString output opens the text this class produces.
    /// </summary>
    public class ReporteNinoDiscapacidadDto : AbstractDto
    {
        /// <summary>
        /// The four descriptive strings start empty rather than null, so ToString prints an empty
        /// segment for any that were never set. Assigning null later still concatenates as empty.
        /// </summary>
        private string scvegrupodiscapacidad = "";
        private string sgrupodiscapacidad = "";
        private string scvediscapacidad = "";
        private string sdiscapacidad = "";
        /// <summary>
        /// Anterior counters: eleven suffixes with a Ninas and a Ninos value each, twenty-two in
        /// all, starting at zero. The Actual block uses the same eleven suffixes in the same order,
        /// and ToString writes the Anterior block first.
        /// </summary>
        private int ianteriorninasla = 0;
        private int ianteriorninosla = 0;
        private int ianteriorninaslb = 0;
        private int ianteriorninoslb = 0;
        private int ianteriorninaslc = 0;
        private int ianteriorninoslc = 0;
        private int ianteriorninasma = 0;
        private int ianteriorninosma = 0;
        private int ianteriorninasmb1 = 0;
        private int ianteriorninosmb1 = 0;
        private int ianteriorninasmb2 = 0;
        private int ianteriorninosmb2 = 0;
        private int ianteriorninasmc1 = 0;
        private int ianteriorninosmc1 = 0;
        private int ianteriorninasmc2 = 0;
        private int ianteriorninosmc2 = 0;
        private int ianteriorninaspa = 0;
        private int ianteriorninospa = 0;
        private int ianteriorninaspb = 0;
        private int ianteriorninospb = 0;
        private int ianteriorninaspc = 0;
        private int ianteriorninospc = 0;

        /// <summary>
        /// Actual counters mirror the Anterior block: twenty-two zero-initialised values, Ninas
        /// before Ninos for each suffix. The class computes no totals or differences between the
        /// two blocks.
        /// </summary>
        private int iactualninasla = 0;
        private int iactualninosla = 0;
        private int iactualninaslb = 0;
        private int iactualninoslb = 0;
        private int iactualninaslc = 0;
        private int iactualninoslc = 0;
        private int iactualninasma = 0;
        private int iactualninosma = 0;
        private int iactualninasmb1 = 0;
        private int iactualninosmb1 = 0;
        private int iactualninasmb2 = 0;
        private int iactualninosmb2 = 0;
        private int iactualninasmc1 = 0;
        private int iactualninosmc1 = 0;
        private int iactualninasmc2 = 0;
        private int iactualninosmc2 = 0;
        private int iactualninaspa = 0;
        private int iactualninospa = 0;
        private int iactualninaspb = 0;
        private int iactualninospb = 0;
        private int iactualninaspc = 0;
        private int iactualninospc = 0;

        /// <summary>
        /// Leaves every counter at zero and every string empty, which ToString renders as four
        /// empty segments followed by forty-four zeros.
        /// </summary>
        public ReporteNinoDiscapacidadDto()
            : base()
        {
        }

        /// <summary>
        /// Copies all forty-eight fields from dto by reading its private fields directly, which C#
        /// allows between instances of the same class. base() runs first, so whatever AbstractDto
        /// holds is not copied from dto. A null dto throws NullReferenceException on the first
        /// read.
        /// </summary>
        public ReporteNinoDiscapacidadDto(ReporteNinoDiscapacidadDto dto)
            : base()
        {
            // Strings are copied first, in the same order ToString prints them.
            this.scvegrupodiscapacidad = dto.scvegrupodiscapacidad;
            this.sgrupodiscapacidad = dto.sgrupodiscapacidad;
            this.scvediscapacidad = dto.scvediscapacidad;
            this.sdiscapacidad = dto.sdiscapacidad;
            this.ianteriorninasla = dto.ianteriorninasla;
            this.ianteriorninosla = dto.ianteriorninosla;
            this.ianteriorninaslb = dto.ianteriorninaslb;
            this.ianteriorninoslb = dto.ianteriorninoslb;
            this.ianteriorninaslc = dto.ianteriorninaslc;
            this.ianteriorninoslc = dto.ianteriorninoslc;
            this.ianteriorninasma = dto.ianteriorninasma;
            this.ianteriorninosma = dto.ianteriorninosma;
            this.ianteriorninasmb1 = dto.ianteriorninasmb1;
            this.ianteriorninosmb1 = dto.ianteriorninosmb1;
            this.ianteriorninasmb2 = dto.ianteriorninasmb2;
            this.ianteriorninosmb2 = dto.ianteriorninosmb2;
            this.ianteriorninasmc1 = dto.ianteriorninasmc1;
            this.ianteriorninosmc1 = dto.ianteriorninosmc1;
            this.ianteriorninasmc2 = dto.ianteriorninasmc2;
            this.ianteriorninosmc2 = dto.ianteriorninosmc2;
            this.ianteriorninaspa = dto.ianteriorninaspa;
            this.ianteriorninospa = dto.ianteriorninospa;
            this.ianteriorninaspb = dto.ianteriorninaspb;
            this.ianteriorninospb = dto.ianteriorninospb;
            this.ianteriorninaspc = dto.ianteriorninaspc;
            this.ianteriorninospc = dto.ianteriorninospc;
            // The Actual counters follow the twenty-two Anterior ones. A missed line here leaves
            // that counter at zero in the copy without any error.
            this.iactualninasla = dto.iactualninasla;
            this.iactualninosla = dto.iactualninosla;
            this.iactualninaslb = dto.iactualninaslb;
            this.iactualninoslb = dto.iactualninoslb;
            this.iactualninaslc = dto.iactualninaslc;
            this.iactualninoslc = dto.iactualninoslc;
            this.iactualninasma = dto.iactualninasma;
            this.iactualninosma = dto.iactualninosma;
            this.iactualninasmb1 = dto.iactualninasmb1;
            this.iactualninosmb1 = dto.iactualninosmb1;
            this.iactualninasmb2 = dto.iactualninasmb2;
            this.iactualninosmb2 = dto.iactualninosmb2;
            this.iactualninasmc1 = dto.iactualninasmc1;
            this.iactualninosmc1 = dto.iactualninosmc1;
            this.iactualninasmc2 = dto.iactualninasmc2;
            this.iactualninosmc2 = dto.iactualninosmc2;
            this.iactualninaspa = dto.iactualninaspa;
            this.iactualninospa = dto.iactualninospa;
            this.iactualninaspb = dto.iactualninaspb;
            this.iactualninospb = dto.iactualninospb;
            this.iactualninaspc = dto.iactualninaspc;
            this.iactualninospc = dto.iactualninospc;
        }

        /// <summary>
        /// These properties are pass-through accessors with no validation: negative counts and null
        /// strings are stored as given.
        /// </summary>
        public string sCveGrupoDiscapacidad
        {
            get { return scvegrupodiscapacidad; }
            set { scvegrupodiscapacidad = value; }
        }

        public string sGrupoDiscapacidad
        {
            get { return sgrupodiscapacidad; }
            set { sgrupodiscapacidad = value; }
        }

        public string sCveDiscapacidad
        {
            get { return scvediscapacidad; }
            set { scvediscapacidad = value; }
        }

        public string sDiscapacidad
        {
            get { return sdiscapacidad; }
            set { sdiscapacidad = value; }
        }

        /// <summary>
        /// In ToString output, counting pipe-terminated values after AbstractDto's text, the
        /// Anterior counters fill positions 5 to 26. LA Ninas is 5 and LA Ninos is 6.
        /// </summary>
        public int iAnteriorNinasLA
        {
            get { return ianteriorninasla; }
            set { ianteriorninasla = value; }
        }

        public int iAnteriorNinosLA
        {
            get { return ianteriorninosla; }
            set { ianteriorninosla = value; }
        }

        /// <summary>
        /// LB pair: positions 7 (Ninas) and 8 (Ninos) in ToString output.
        /// </summary>
        public int iAnteriorNinasLB
        {
            get { return ianteriorninaslb; }
            set { ianteriorninaslb = value; }
        }

        public int iAnteriorNinosLB
        {
            get { return ianteriorninoslb; }
            set { ianteriorninoslb = value; }
        }

        /// <summary>
        /// LC pair: positions 9 and 10 in ToString output.
        /// </summary>
        public int iAnteriorNinasLC
        {
            get { return ianteriorninaslc; }
            set { ianteriorninaslc = value; }
        }

        public int iAnteriorNinosLC
        {
            get { return ianteriorninoslc; }
            set { ianteriorninoslc = value; }
        }

        /// <summary>
        /// MA pair: positions 11 and 12 in ToString output.
        /// </summary>
        public int iAnteriorNinasMA
        {
            get { return ianteriorninasma; }
            set { ianteriorninasma = value; }
        }

        public int iAnteriorNinosMA
        {
            get { return ianteriorninosma; }
            set { ianteriorninosma = value; }
        }

        /// <summary>
        /// MB1 pair: positions 13 and 14 in ToString output.
        /// </summary>
        public int iAnteriorNinasMB1
        {
            get { return ianteriorninasmb1; }
            set { ianteriorninasmb1 = value; }
        }

        public int iAnteriorNinosMB1
        {
            get { return ianteriorninosmb1; }
            set { ianteriorninosmb1 = value; }
        }

        /// <summary>
        /// MB2 pair: positions 15 and 16 in ToString output.
        /// </summary>
        public int iAnteriorNinasMB2
        {
            get { return ianteriorninasmb2; }
            set { ianteriorninasmb2 = value; }
        }

        public int iAnteriorNinosMB2
        {
            get { return ianteriorninosmb2; }
            set { ianteriorninosmb2 = value; }
        }

        /// <summary>
        /// MC1 pair: positions 17 and 18 in ToString output.
        /// </summary>
        public int iAnteriorNinasMC1
        {
            get { return ianteriorninasmc1; }
            set { ianteriorninasmc1 = value; }
        }

        public int iAnteriorNinosMC1
        {
            get { return ianteriorninosmc1; }
            set { ianteriorninosmc1 = value; }
        }

        /// <summary>
        /// MC2 pair: positions 19 and 20 in ToString output.
        /// </summary>
        public int iAnteriorNinasMC2
        {
            get { return ianteriorninasmc2; }
            set { ianteriorninasmc2 = value; }
        }

        public int iAnteriorNinosMC2
        {
            get { return ianteriorninosmc2; }
            set { ianteriorninosmc2 = value; }
        }

        /// <summary>
        /// PA pair: positions 21 and 22 in ToString output.
        /// </summary>
        public int iAnteriorNinasPA
        {
            get { return ianteriorninaspa; }
            set { ianteriorninaspa = value; }
        }

        public int iAnteriorNinosPA
        {
            get { return ianteriorninospa; }
            set { ianteriorninospa = value; }
        }

        /// <summary>
        /// PB pair: positions 23 and 24 in ToString output.
        /// </summary>
        public int iAnteriorNinasPB
        {
            get { return ianteriorninaspb; }
            set { ianteriorninaspb = value; }
        }

        public int iAnteriorNinosPB
        {
            get { return ianteriorninospb; }
            set { ianteriorninospb = value; }
        }

        /// <summary>
        /// PC pair: positions 25 and 26, closing the Anterior block in ToString output.
        /// </summary>
        public int iAnteriorNinasPC
        {
            get { return ianteriorninaspc; }
            set { ianteriorninaspc = value; }
        }

        public int iAnteriorNinosPC
        {
            get { return ianteriorninospc; }
            set { ianteriorninospc = value; }
        }

        /// <summary>
        /// The Actual counters fill positions 27 to 48 in ToString output, in the same suffix order
        /// as Anterior. LA Ninas is 27 and LA Ninos is 28.
        /// </summary>
        public int iActualNinasLA
        {
            get { return iactualninasla; }
            set { iactualninasla = value; }
        }

        public int iActualNinosLA
        {
            get { return iactualninosla; }
            set { iactualninosla = value; }
        }

        /// <summary>
        /// LB pair: positions 29 and 30 in ToString output.
        /// </summary>
        public int iActualNinasLB
        {
            get { return iactualninaslb; }
            set { iactualninaslb = value; }
        }

        public int iActualNinosLB
        {
            get { return iactualninoslb; }
            set { iactualninoslb = value; }
        }

        /// <summary>
        /// LC pair: positions 31 and 32 in ToString output.
        /// </summary>
        public int iActualNinasLC
        {
            get { return iactualninaslc; }
            set { iactualninaslc = value; }
        }

        public int iActualNinosLC
        {
            get { return iactualninoslc; }
            set { iactualninoslc = value; }
        }

        /// <summary>
        /// MA pair: positions 33 and 34 in ToString output.
        /// </summary>
        public int iActualNinasMA
        {
            get { return iactualninasma; }
            set { iactualninasma = value; }
        }

        public int iActualNinosMA
        {
            get { return iactualninosma; }
            set { iactualninosma = value; }
        }

        /// <summary>
        /// MB1 pair: positions 35 and 36 in ToString output.
        /// </summary>
        public int iActualNinasMB1
        {
            get { return iactualninasmb1; }
            set { iactualninasmb1 = value; }
        }

        public int iActualNinosMB1
        {
            get { return iactualninosmb1; }
            set { iactualninosmb1 = value; }
        }

        /// <summary>
        /// MB2 pair: positions 37 and 38 in ToString output.
        /// </summary>
        public int iActualNinasMB2
        {
            get { return iactualninasmb2; }
            set { iactualninasmb2 = value; }
        }

        public int iActualNinosMB2
        {
            get { return iactualninosmb2; }
            set { iactualninosmb2 = value; }
        }

        /// <summary>
        /// MC1 pair: positions 39 and 40 in ToString output.
        /// </summary>
        public int iActualNinasMC1
        {
            get { return iactualninasmc1; }
            set { iactualninasmc1 = value; }
        }

        public int iActualNinosMC1
        {
            get { return iactualninosmc1; }
            set { iactualninosmc1 = value; }
        }

        /// <summary>
        /// MC2 pair: positions 41 and 42 in ToString output.
        /// </summary>
        public int iActualNinasMC2
        {
            get { return iactualninasmc2; }
            set { iactualninasmc2 = value; }
        }

        public int iActualNinosMC2
        {
            get { return iactualninosmc2; }
            set { iactualninosmc2 = value; }
        }

        /// <summary>
        /// PA pair: positions 43 and 44 in ToString output.
        /// </summary>
        public int iActualNinasPA
        {
            get { return iactualninaspa; }
            set { iactualninaspa = value; }
        }

        public int iActualNinosPA
        {
            get { return iactualninospa; }
            set { iactualninospa = value; }
        }

        /// <summary>
        /// PB pair: positions 45 and 46 in ToString output.
        /// </summary>
        public int iActualNinasPB
        {
            get { return iactualninaspb; }
            set { iactualninaspb = value; }
        }

        public int iActualNinosPB
        {
            get { return iactualninospb; }
            set { iactualninospb = value; }
        }

        /// <summary>
        /// PC pair: positions 47 and 48, the last values ToString writes.
        /// </summary>
        public int iActualNinasPC
        {
            get { return iactualninaspc; }
            set { iactualninaspc = value; }
        }

        public int iActualNinosPC
        {
            get { return iactualninospc; }
            set { iactualninospc = value; }
        }

        /// <summary>
        /// Builds the row by repeated concatenation: AbstractDto's text, the four strings, the
        /// twenty-two Anterior counters, then the twenty-two Actual ones, each followed by a pipe.
        /// With default values the appended part is four pipes and then "0|" forty-four times, for
        /// example "||||0|0|...", with forty-eight pipes in total.
        /// </summary>
        public override String ToString()
        {
            String Separador = "";
            Separador += base.ToString();
            Separador += sCveGrupoDiscapacidad + "|";
            Separador += sGrupoDiscapacidad + "|";
            Separador += sCveDiscapacidad + "|";
            Separador += sDiscapacidad + "|";
            Separador += iAnteriorNinasLA.ToString() + "|";
            Separador += iAnteriorNinosLA.ToString() + "|";
            Separador += iAnteriorNinasLB.ToString() + "|";
            Separador += iAnteriorNinosLB.ToString() + "|";
            Separador += iAnteriorNinasLC.ToString() + "|";
            Separador += iAnteriorNinosLC.ToString() + "|";
            Separador += iAnteriorNinasMA.ToString() + "|";
            Separador += iAnteriorNinosMA.ToString() + "|";
            Separador += iAnteriorNinasMB1.ToString() + "|";
            Separador += iAnteriorNinosMB1.ToString() + "|";
            Separador += iAnteriorNinasMB2.ToString() + "|";
            Separador += iAnteriorNinosMB2.ToString() + "|";
            Separador += iAnteriorNinasMC1.ToString() + "|";
            Separador += iAnteriorNinosMC1.ToString() + "|";
            Separador += iAnteriorNinasMC2.ToString() + "|";
            Separador += iAnteriorNinosMC2.ToString() + "|";
            Separador += iAnteriorNinasPA.ToString() + "|";
            Separador += iAnteriorNinosPA.ToString() + "|";
            Separador += iAnteriorNinasPB.ToString() + "|";
            Separador += iAnteriorNinosPB.ToString() + "|";
            Separador += iAnteriorNinasPC.ToString() + "|";
            Separador += iAnteriorNinosPC.ToString() + "|";
            Separador += iActualNinasLA.ToString() + "|";
            Separador += iActualNinosLA.ToString() + "|";
            Separador += iActualNinasLB.ToString() + "|";
            Separador += iActualNinosLB.ToString() + "|";
            Separador += iActualNinasLC.ToString() + "|";
            Separador += iActualNinosLC.ToString() + "|";
            Separador += iActualNinasMA.ToString() + "|";
            Separador += iActualNinosMA.ToString() + "|";
            Separador += iActualNinasMB1.ToString() + "|";
            Separador += iActualNinosMB1.ToString() + "|";
            Separador += iActualNinasMB2.ToString() + "|";
            Separador += iActualNinosMB2.ToString() + "|";
            Separador += iActualNinasMC1.ToString() + "|";
            Separador += iActualNinosMC1.ToString() + "|";
            Separador += iActualNinasMC2.ToString() + "|";
            Separador += iActualNinosMC2.ToString() + "|";
            Separador += iActualNinasPA.ToString() + "|";
            Separador += iActualNinosPA.ToString() + "|";
            Separador += iActualNinasPB.ToString() + "|";
            Separador += iActualNinosPB.ToString() + "|";
            Separador += iActualNinasPC.ToString() + "|";
            Separador += iActualNinosPC.ToString() + "|";

            // Every segment, including the last, ends in a pipe. Splitting the appended part on
            // '|' therefore yields forty-eight values plus one trailing empty entry.
            return Separador;
        }
    }
}
