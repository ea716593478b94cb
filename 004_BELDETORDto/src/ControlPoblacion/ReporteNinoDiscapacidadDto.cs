/*
 * Holds one row of a disability report: a code and description for the group and another pair for
 * the disability, then 44 integer counts. The counts form two mirrored blocks, Anterior and
 * Actual, each with a Ninas and a Ninos value for eleven suffixes: LA, LB, LC, MA, MB1, MB2, MC1,
 * MC2, PA, PB and PC. A row starts with empty strings and zero counts, or is copied from another
 * row, and is then filled through the properties. ToString emits every value in one fixed order.
 * No count is checked, summed or compared with another.
 */
using System;

namespace BELDETOR.Dto.ControlPoblacion
{
    public class ReporteNinoDiscapacidadDto : AbstractDto
    {
        /// <summary>
        /// The four strings default to empty rather than null, so a fresh row prints four bare
        /// pipes after the base text. A setter can still store null, which prints the same way.
        /// </summary>
        String scvegrupodiscapacidad = "";
        String sgrupodiscapacidad = "";
        String scvediscapacidad = "";
        String sdiscapacidad = "";
        /// <summary>
        /// The Anterior block holds eleven Ninas/Ninos pairs. These fields have no access modifier
        /// and are therefore private, reachable from outside only through the matching property.
        /// All start at 0, so a count left unset cannot be told apart from a real zero.
        /// </summary>
        int ianteriorninasla = 0;
        int ianteriorninosla = 0;
        int ianteriorninaslb = 0;
        int ianteriorninoslb = 0;
        int ianteriorninaslc = 0;
        int ianteriorninoslc = 0;
        int ianteriorninasma = 0;
        int ianteriorninosma = 0;
        int ianteriorninasmb1 = 0;
        int ianteriorninosmb1 = 0;
        int ianteriorninasmb2 = 0;
        int ianteriorninosmb2 = 0;
        int ianteriorninasmc1 = 0;
        int ianteriorninosmc1 = 0;
        int ianteriorninasmc2 = 0;
        int ianteriorninosmc2 = 0;
        int ianteriorninaspa = 0;
        int ianteriorninospa = 0;
        int ianteriorninaspb = 0;
        int ianteriorninospb = 0;
        int ianteriorninaspc = 0;
        int ianteriorninospc = 0;

        /// <summary>
        /// The Actual block repeats the Anterior suffixes in the same order, so the k-th field of
        /// one block lines up with the k-th of the other. When adding a suffix, add it to both
        /// blocks and to the copy constructor, the properties and ToString, since none of these is
        /// derived from the fields.
        /// </summary>
        int iactualninasla = 0;
        int iactualninosla = 0;
        int iactualninaslb = 0;
        int iactualninoslb = 0;
        int iactualninaslc = 0;
        int iactualninoslc = 0;
        int iactualninasma = 0;
        int iactualninosma = 0;
        int iactualninasmb1 = 0;
        int iactualninosmb1 = 0;
        int iactualninasmb2 = 0;
        int iactualninosmb2 = 0;
        int iactualninasmc1 = 0;
        int iactualninosmc1 = 0;
        int iactualninasmc2 = 0;
        int iactualninosmc2 = 0;
        int iactualninaspa = 0;
        int iactualninospa = 0;
        int iactualninaspb = 0;
        int iactualninospb = 0;
        int iactualninaspc = 0;
        int iactualninospc = 0;
        /// <summary>
        /// Builds an empty row: strings empty, all 44 counts zero, and base state as set by
        /// AbstractDto's parameterless constructor.
        /// </summary>
        public ReporteNinoDiscapacidadDto()
            : base()
        {

        }

        /// <summary>
        /// Copies all 48 values field by field, reading dto's private fields directly, which C#
        /// allows within the same class. Base-class state is not taken from dto; only the implicit
        /// parameterless base constructor runs. A null dto throws NullReferenceException on the
        /// first read. Any field left out of this list stays at its default in the copy.
        /// </summary>
        public ReporteNinoDiscapacidadDto(ReporteNinoDiscapacidadDto dto)
        {
            this.scvegrupodiscapacidad = dto.scvegrupodiscapacidad;
            this.sgrupodiscapacidad = dto.sgrupodiscapacidad;
            this.scvediscapacidad = dto.scvediscapacidad;
            this.sdiscapacidad = dto.sdiscapacidad;
            // The 22 Anterior counts are copied pair by pair, Ninas before Ninos, in declaration
            // order.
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
            // The Actual counts follow the same order as the Anterior run above, so comparing the
            // two runs makes a missing line easy to spot.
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
        /// Every property below passes straight through to its field without validation, so any
        /// string, including null, and any int are stored and returned unchanged.
        /// </summary>
        public String sCveGrupoDiscapacidad
        {
            get { return scvegrupodiscapacidad; }
            set { this.scvegrupodiscapacidad = value; }
        }
        public String sGrupoDiscapacidad
        {
            get { return sgrupodiscapacidad; }
            set { this.sgrupodiscapacidad = value; }
        }
        public String sCveDiscapacidad
        {
            get { return scvediscapacidad; }
            set { this.scvediscapacidad = value; }
        }
        public String sDiscapacidad
        {
            get { return sdiscapacidad; }
            set { this.sdiscapacidad = value; }
        }
        /// <summary>
        /// Each Anterior property maps to the field with the same name in lower case; for example,
        /// iAnteriorNinasMB1 reads and writes ianteriorninasmb1.
        /// </summary>
        public int iAnteriorNinasLA
        {
            get { return ianteriorninasla; }
            set { this.ianteriorninasla = value; }
        }
        public int iAnteriorNinosLA
        {
            get { return ianteriorninosla; }
            set { this.ianteriorninosla = value; }
        }
        public int iAnteriorNinasLB
        {
            get { return ianteriorninaslb; }
            set { this.ianteriorninaslb = value; }
        }
        public int iAnteriorNinosLB
        {
            get { return ianteriorninoslb; }
            set { this.ianteriorninoslb = value; }
        }
        public int iAnteriorNinasLC
        {
            get { return ianteriorninaslc; }
            set { this.ianteriorninaslc = value; }
        }
        public int iAnteriorNinosLC
        {
            get { return ianteriorninoslc; }
            set { this.ianteriorninoslc = value; }
        }
        public int iAnteriorNinasMA
        {
            get { return ianteriorninasma; }
            set { this.ianteriorninasma = value; }
        }
        public int iAnteriorNinosMA
        {
            get { return ianteriorninosma; }
            set { this.ianteriorninosma = value; }
        }
        public int iAnteriorNinasMB1
        {
            get { return ianteriorninasmb1; }
            set { this.ianteriorninasmb1 = value; }
        }
        public int iAnteriorNinosMB1
        {
            get { return ianteriorninosmb1; }
            set { this.ianteriorninosmb1 = value; }
        }
        public int iAnteriorNinasMB2
        {
            get { return ianteriorninasmb2; }
            set { this.ianteriorninasmb2 = value; }
        }
        public int iAnteriorNinosMB2
        {
            get { return ianteriorninosmb2; }
            set { this.ianteriorninosmb2 = value; }
        }
        public int iAnteriorNinasMC1
        {
            get { return ianteriorninasmc1; }
            set { this.ianteriorninasmc1 = value; }
        }
        public int iAnteriorNinosMC1
        {
            get { return ianteriorninosmc1; }
            set { this.ianteriorninosmc1 = value; }
        }
        public int iAnteriorNinasMC2
        {
            get { return ianteriorninasmc2; }
            set { this.ianteriorninasmc2 = value; }
        }
        public int iAnteriorNinosMC2
        {
            get { return ianteriorninosmc2; }
            set { this.ianteriorninosmc2 = value; }
        }
        public int iAnteriorNinasPA
        {
            get { return ianteriorninaspa; }
            set { this.ianteriorninaspa = value; }
        }
        public int iAnteriorNinosPA
        {
            get { return ianteriorninospa; }
            set { this.ianteriorninospa = value; }
        }
        public int iAnteriorNinasPB
        {
            get { return ianteriorninaspb; }
            set { this.ianteriorninaspb = value; }
        }
        public int iAnteriorNinosPB
        {
            get { return ianteriorninospb; }
            set { this.ianteriorninospb = value; }
        }
        public int iAnteriorNinasPC
        {
            get { return ianteriorninaspc; }
            set { this.ianteriorninaspc = value; }
        }
        public int iAnteriorNinosPC
        {
            get { return ianteriorninospc; }
            set { this.ianteriorninospc = value; }
        }
        /// <summary>
        /// The Actual properties mirror the Anterior ones one for one; for example, iActualNinasPC
        /// maps to iactualninaspc.
        /// </summary>
        public int iActualNinasLA
        {
            get { return iactualninasla; }
            set { this.iactualninasla = value; }
        }
        public int iActualNinosLA
        {
            get { return iactualninosla; }
            set { this.iactualninosla = value; }
        }
        public int iActualNinasLB
        {
            get { return iactualninaslb; }
            set { this.iactualninaslb = value; }
        }
        public int iActualNinosLB
        {
            get { return iactualninoslb; }
            set { this.iactualninoslb = value; }
        }
        public int iActualNinasLC
        {
            get { return iactualninaslc; }
            set { this.iactualninaslc = value; }
        }
        public int iActualNinosLC
        {
            get { return iactualninoslc; }
            set { this.iactualninoslc = value; }
        }
        public int iActualNinasMA
        {
            get { return iactualninasma; }
            set { this.iactualninasma = value; }
        }
        public int iActualNinosMA
        {
            get { return iactualninosma; }
            set { this.iactualninosma = value; }
        }
        public int iActualNinasMB1
        {
            get { return iactualninasmb1; }
            set { this.iactualninasmb1 = value; }
        }
        public int iActualNinosMB1
        {
            get { return iactualninosmb1; }
            set { this.iactualninosmb1 = value; }
        }
        public int iActualNinasMB2
        {
            get { return iactualninasmb2; }
            set { this.iactualninasmb2 = value; }
        }
        public int iActualNinosMB2
        {
            get { return iactualninosmb2; }
            set { this.iactualninosmb2 = value; }
        }
        public int iActualNinasMC1
        {
            get { return iactualninasmc1; }
            set { this.iactualninasmc1 = value; }
        }
        public int iActualNinosMC1
        {
            get { return iactualninosmc1; }
            set { this.iactualninosmc1 = value; }
        }
        public int iActualNinasMC2
        {
            get { return iactualninasmc2; }
            set { this.iactualninasmc2 = value; }
        }
        public int iActualNinosMC2
        {
            get { return iactualninosmc2; }
            set { this.iactualninosmc2 = value; }
        }
        public int iActualNinasPA
        {
            get { return iactualninaspa; }
            set { this.iactualninaspa = value; }
        }
        public int iActualNinosPA
        {
            get { return iactualninospa; }
            set { this.iactualninospa = value; }
        }
        public int iActualNinasPB
        {
            get { return iactualninaspb; }
            set { this.iactualninaspb = value; }
        }
        public int iActualNinosPB
        {
            get { return iactualninospb; }
            set { this.iactualninospb = value; }
        }
        public int iActualNinasPC
        {
            get { return iactualninaspc; }
            set { this.iactualninaspc = value; }
        }
        public int iActualNinosPC
        {
            get { return iactualninospc; }
            set { this.iactualninospc = value; }
        }
        /// <summary>
        /// Builds the text by repeated concatenation, starting with the base text. Then come the
        /// four strings, the 22 Anterior counts and the 22 Actual counts, each followed by a pipe,
        /// 48 pipes in all. A default row gives the base text, four bare pipes, then "0|" 44 times.
        /// Only position tells two counts apart in the output, so reordering or inserting a line
        /// here shifts every later value.
        /// </summary>
        public override string ToString()
        {
            string asResultado = "";
            asResultado += base.ToString();
            // Null strings concatenate as nothing, so a missing description prints the same as an
            // empty one.
            asResultado += sCveGrupoDiscapacidad + "|";
            asResultado += sGrupoDiscapacidad + "|";
            asResultado += sCveDiscapacidad + "|";
            asResultado += sDiscapacidad + "|";
            // Anterior counts are written pair by pair, Ninas before Ninos for each suffix,
            // matching the field declarations.
            asResultado += iAnteriorNinasLA + "|";
            asResultado += iAnteriorNinosLA + "|";
            asResultado += iAnteriorNinasLB + "|";
            asResultado += iAnteriorNinosLB + "|";
            asResultado += iAnteriorNinasLC + "|";
            asResultado += iAnteriorNinosLC + "|";
            asResultado += iAnteriorNinasMA + "|";
            asResultado += iAnteriorNinosMA + "|";
            asResultado += iAnteriorNinasMB1 + "|";
            asResultado += iAnteriorNinosMB1 + "|";
            asResultado += iAnteriorNinasMB2 + "|";
            asResultado += iAnteriorNinosMB2 + "|";
            asResultado += iAnteriorNinasMC1 + "|";
            asResultado += iAnteriorNinosMC1 + "|";
            asResultado += iAnteriorNinasMC2 + "|";
            asResultado += iAnteriorNinosMC2 + "|";
            asResultado += iAnteriorNinasPA + "|";
            asResultado += iAnteriorNinosPA + "|";
            asResultado += iAnteriorNinasPB + "|";
            asResultado += iAnteriorNinosPB + "|";
            asResultado += iAnteriorNinasPC + "|";
            asResultado += iAnteriorNinosPC + "|";
            // Actual counts begin after the first 26 values, 4 strings plus 22 Anterior counts.
            // For example, with iActualNinasLA = 3, the 27th pipe-terminated value after the base
            // text is 3.
            asResultado += iActualNinasLA + "|";
            asResultado += iActualNinosLA + "|";
            asResultado += iActualNinasLB + "|";
            asResultado += iActualNinosLB + "|";
            asResultado += iActualNinasLC + "|";
            asResultado += iActualNinosLC + "|";
            asResultado += iActualNinasMA + "|";
            asResultado += iActualNinosMA + "|";
            asResultado += iActualNinasMB1 + "|";
            asResultado += iActualNinosMB1 + "|";
            asResultado += iActualNinasMB2 + "|";
            asResultado += iActualNinosMB2 + "|";
            asResultado += iActualNinasMC1 + "|";
            asResultado += iActualNinosMC1 + "|";
            asResultado += iActualNinasMC2 + "|";
            asResultado += iActualNinosMC2 + "|";
            asResultado += iActualNinasPA + "|";
            asResultado += iActualNinosPA + "|";
            asResultado += iActualNinasPB + "|";
            asResultado += iActualNinosPB + "|";
            asResultado += iActualNinasPC + "|";
            asResultado += iActualNinosPC + "|";

            // The result always ends with a pipe, so splitting it on '|' yields one empty trailing
            // element after the last value.
            return asResultado;
        }

    }
}
