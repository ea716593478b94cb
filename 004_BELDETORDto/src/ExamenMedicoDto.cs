/*
 * Holds one examination record as a mutable data carrier of 58 fields: 32 bool flags, 23 strings,
 * one DateTime, one int and one decimal, each behind a plain get/set property. Values go in
 * through a 58-argument positional constructor, through setters after the parameterless
 * constructor, or by copying another instance field by field. Nothing here validates a value or
 * links one field to another; each property only stores and returns what it is given. ToString
 * puts the base class text first and then every field in declaration order, as one pipe-delimited
 * line.
 */
using System;
namespace BELDETOR.Dto
{
    public class ExamenMedicoDto : AbstractDto
    {
        private string scurpNino="";
        /// <summary>
        /// Set to DateTime.Now when each instance is built, so an exam made without a date carries
        /// its creation time rather than an empty value. Field initializers run in every
        /// constructor, and the two non-default constructors then overwrite this value.
        /// </summary>
        private DateTime dfechaExamen=System.DateTime.Now;
        /// <summary>
        /// These eleven flags start false, like every bool here. Being non-nullable, a false read
        /// back cannot be told apart from a flag that was never set.
        /// </summary>
        private bool bcontrolCrecimiento=false;
        private bool binmunizaciones=false;
        private bool balergias=false;
        private bool bconvulsiones=false;
        private bool bfimicos=false;
        private bool bcardiopatia=false;
        private bool boncologicos=false;
        private bool bendocrinos=false;
        private bool bhemofilicos=false;
        private bool bsordera=false;
        private bool botros=false;
        /// <summary>
        /// Kept independently of botros: the text is stored and returned whether the flag is true
        /// or false.
        /// </summary>
        private string sotrosAntecedentes="";
        /// <summary>
        /// A non-nullable int starting at 0, so a 0 read back may be either a stored value or the
        /// default. No range check is made when it is set.
        /// </summary>
        private int iedadMadre=0;
        /// <summary>
        /// sg, sp, sc and sa are plain strings stored without parsing. Any numbers they hold stay
        /// text until a caller converts them, and empty text is their default.
        /// </summary>
        private string sg="";
        private string sp="";
        private string sc="";
        private string sa="";
        private bool bcontrolPrenatal=false;
        /// <summary>
        /// Stored separately from bcontrolPrenatal; nothing clears this text when the flag is
        /// false.
        /// </summary>
        private string scontrolPrenatalComplicaciones="";
        /// <summary>
        /// bvaginal and babdominal are two separate flags, so both or neither may be true.
        /// smotivoCesarea is kept regardless of either.
        /// </summary>
        private bool bvaginal=false;
        private bool babdominal=false;
        private string smotivoCesarea="";
        private bool bhipoxiaNeonatal=false;
        private string sapgar="";
        /// <summary>
        /// The only decimal field. It keeps the scale it was given, so 3.50m stays 3.50 and prints
        /// with two decimals, unlike the text measurements further down.
        /// </summary>
        private decimal npesoPerinatal=0.0m;
        private string stallaPerinatal="";
        private string sincubadora="";
        /// <summary>
        /// bsenoMaterno, bformula and bmixta are independent flags; nothing here keeps exactly one
        /// of them true.
        /// </summary>
        private bool bsenoMaterno=false;
        private bool bformula=false;
        private bool bmixta=false;
        private string sablactacion="";
        private string sdestete="";
        private string santecedentesPersonales="";
        /// <summary>
        /// speso through stemperatura hold measurements as text, unlike npesoPerinatal. The setters
        /// accept any string, including null, without parsing.
        /// </summary>
        private string speso="";
        private string stalla="";
        private string spc="";
        private string sfc="";
        private string sfr="";
        private string stemperatura="";
        /// <summary>
        /// Twelve body-area flags, all defaulting to false. Adding a field here also means adding
        /// it to both constructors and to ToString, because each of them lists the fields by hand.
        /// </summary>
        private bool bcabeza=false;
        private bool bcavOral=false;
        private bool btorax=false;
        private bool bextremidades=false;
        private bool bano=false;
        private bool bosteomuscular=false;
        private bool bexpNeurologica=false;
        private bool bcuello=false;
        private bool babdomen=false;
        private bool bgenitales=false;
        private bool bpiel=false;
        private bool bdesPsicomotor=false;
        private string sdiagnostico="";
        /// <summary>
        /// bapto and bnuevoExamen are stored independently; setting one leaves the other unchanged.
        /// </summary>
        private bool bapto=false;
        private bool bnuevoExamen=false;
        private string snombreMedico="";
        private string smatricula="";

        /// <summary> Constructor normal
        ///
        /// </summary>		
        public ExamenMedicoDto() : base() { }

        /// <summary> Constructor completo
        ///
        /// </summary>		
        public ExamenMedicoDto(string scurpNino, DateTime dfechaExamen, bool bcontrolCrecimiento, bool binmunizaciones, bool balergias, bool bconvulsiones, bool bfimicos, bool bcardiopatia, bool boncologicos, bool bendocrinos, bool bhemofilicos, bool bsordera, bool botros, string sotrosAntecedentes, int iedadMadre, string sg, string sp, string sc, string sa, bool bcontrolPrenatal, string scontrolPrenatalComplicaciones, bool bvaginal, bool babdominal, string smotivoCesarea, bool bhipoxiaNeonatal, string sapgar, decimal npesoPerinatal, string stallaPerinatal, string sincubadora, bool bsenoMaterno, bool bformula, bool bmixta, string sablactacion, string sdestete, string santecedentesPersonales, string speso, string stalla, string spc, string sfc, string sfr, string stemperatura, bool bcabeza, bool bcavOral, bool btorax, bool bextremidades, bool bano, bool bosteomuscular, bool bexpNeurologica, bool bcuello, bool babdomen, bool bgenitales, bool bpiel, bool bdesPsicomotor, string sdiagnostico, bool bapto, bool bnuevoExamen, string snombreMedico, string smatricula)
        {
            // The 58 parameters are positional and follow the field order. Because 32 are bool and
            // 23 are string, swapping two neighbours of the same type still compiles and silently
            // stores values in the wrong fields, so callers must keep this exact order. The base
            // part is built by the implicit parameterless base constructor.
            this.scurpNino = scurpNino;
            this.dfechaExamen = dfechaExamen;
            this.bcontrolCrecimiento = bcontrolCrecimiento;
            this.binmunizaciones = binmunizaciones;
            this.balergias = balergias;
            this.bconvulsiones = bconvulsiones;
            this.bfimicos = bfimicos;
            this.bcardiopatia = bcardiopatia;
            this.boncologicos = boncologicos;
            this.bendocrinos = bendocrinos;
            this.bhemofilicos = bhemofilicos;
            this.bsordera = bsordera;
            this.botros = botros;
            this.sotrosAntecedentes = sotrosAntecedentes;
            this.iedadMadre = iedadMadre;
            this.sg = sg;
            this.sp = sp;
            this.sc = sc;
            this.sa = sa;
            this.bcontrolPrenatal = bcontrolPrenatal;
            this.scontrolPrenatalComplicaciones = scontrolPrenatalComplicaciones;
            this.bvaginal = bvaginal;
            this.babdominal = babdominal;
            this.smotivoCesarea = smotivoCesarea;
            this.bhipoxiaNeonatal = bhipoxiaNeonatal;
            this.sapgar = sapgar;
            this.npesoPerinatal = npesoPerinatal;
            this.stallaPerinatal = stallaPerinatal;
            this.sincubadora = sincubadora;
            this.bsenoMaterno = bsenoMaterno;
            this.bformula = bformula;
            this.bmixta = bmixta;
            this.sablactacion = sablactacion;
            this.sdestete = sdestete;
            this.santecedentesPersonales = santecedentesPersonales;
            this.speso = speso;
            this.stalla = stalla;
            this.spc = spc;
            this.sfc = sfc;
            this.sfr = sfr;
            this.stemperatura = stemperatura;
            this.bcabeza = bcabeza;
            this.bcavOral = bcavOral;
            this.btorax = btorax;
            this.bextremidades = bextremidades;
            this.bano = bano;
            this.bosteomuscular = bosteomuscular;
            this.bexpNeurologica = bexpNeurologica;
            this.bcuello = bcuello;
            this.babdomen = babdomen;
            this.bgenitales = bgenitales;
            this.bpiel = bpiel;
            this.bdesPsicomotor = bdesPsicomotor;
            this.sdiagnostico = sdiagnostico;
            this.bapto = bapto;
            this.bnuevoExamen = bnuevoExamen;
            this.snombreMedico = snombreMedico;
            this.smatricula = smatricula;
        }

        /// <summary>
        /// Constructor de copia
        /// </summary>
        /// <param name="dto"></param>
        public ExamenMedicoDto(ExamenMedicoDto dto)
        {
            // Copies every field one by one, reading dto's private fields directly; a null dto
            // throws NullReferenceException here. Strings are immutable and the rest are value
            // types, so later setter calls on either instance do not affect the other. The base
            // part comes from the parameterless base constructor, not from dto.
            this.scurpNino = dto.scurpNino;
            this.dfechaExamen = dto.dfechaExamen;
            this.bcontrolCrecimiento = dto.bcontrolCrecimiento;
            this.binmunizaciones = dto.binmunizaciones;
            this.balergias = dto.balergias;
            this.bconvulsiones = dto.bconvulsiones;
            this.bfimicos = dto.bfimicos;
            this.bcardiopatia = dto.bcardiopatia;
            this.boncologicos = dto.boncologicos;
            this.bendocrinos = dto.bendocrinos;
            this.bhemofilicos = dto.bhemofilicos;
            this.bsordera = dto.bsordera;
            this.botros = dto.botros;
            this.sotrosAntecedentes = dto.sotrosAntecedentes;
            this.iedadMadre = dto.iedadMadre;
            this.sg = dto.sg;
            this.sp = dto.sp;
            this.sc = dto.sc;
            this.sa = dto.sa;
            this.bcontrolPrenatal = dto.bcontrolPrenatal;
            this.scontrolPrenatalComplicaciones = dto.scontrolPrenatalComplicaciones;
            this.bvaginal = dto.bvaginal;
            this.babdominal = dto.babdominal;
            this.smotivoCesarea = dto.smotivoCesarea;
            this.bhipoxiaNeonatal = dto.bhipoxiaNeonatal;
            this.sapgar = dto.sapgar;
            this.npesoPerinatal = dto.npesoPerinatal;
            this.stallaPerinatal = dto.stallaPerinatal;
            this.sincubadora = dto.sincubadora;
            this.bsenoMaterno = dto.bsenoMaterno;
            this.bformula = dto.bformula;
            this.bmixta = dto.bmixta;
            this.sablactacion = dto.sablactacion;
            this.sdestete = dto.sdestete;
            this.santecedentesPersonales = dto.santecedentesPersonales;
            this.speso = dto.speso;
            this.stalla = dto.stalla;
            this.spc = dto.spc;
            this.sfc = dto.sfc;
            this.sfr = dto.sfr;
            this.stemperatura = dto.stemperatura;
            this.bcabeza = dto.bcabeza;
            this.bcavOral = dto.bcavOral;
            this.btorax = dto.btorax;
            this.bextremidades = dto.bextremidades;
            this.bano = dto.bano;
            this.bosteomuscular = dto.bosteomuscular;
            this.bexpNeurologica = dto.bexpNeurologica;
            this.bcuello = dto.bcuello;
            this.babdomen = dto.babdomen;
            this.bgenitales = dto.bgenitales;
            this.bpiel = dto.bpiel;
            this.bdesPsicomotor = dto.bdesPsicomotor;
            this.sdiagnostico = dto.sdiagnostico;
            this.bapto = dto.bapto;
            this.bnuevoExamen = dto.bnuevoExamen;
            this.snombreMedico = dto.snombreMedico;
            this.smatricula = dto.smatricula;

        }

        /// <summary> Property sCURPNino (string)
        /// 
        /// </summary>
        public string sCURPNino
        {
            // Stores any string unchanged, including null or a value of any length. No format or
            // length check happens here, so any validation must happen before the setter is
            // called.
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        /// <summary> Property dFechaExamen (DateTime)
        /// 
        /// </summary>
        public DateTime dFechaExamen
        {
            // Being a non-nullable DateTime, it cannot be cleared to null; assigning
            // default(DateTime) stores DateTime.MinValue.
            get { return dfechaExamen; }
            set { dfechaExamen = value; }
        }

        /// <summary> Property bControlCrecimiento (bool)
        /// 
        /// </summary>
        public bool bControlCrecimiento
        {
            get { return bcontrolCrecimiento; }
            set { bcontrolCrecimiento = value; }
        }

        /// <summary> Property bInmunizaciones (bool)
        /// 
        /// </summary>
        public bool bInmunizaciones
        {
            get { return binmunizaciones; }
            set { binmunizaciones = value; }
        }

        /// <summary> Property bAlergias (bool)
        /// 
        /// </summary>
        public bool bAlergias
        {
            get { return balergias; }
            set { balergias = value; }
        }

        /// <summary> Property bConvulsiones (bool)
        /// 
        /// </summary>
        public bool bConvulsiones
        {
            get { return bconvulsiones; }
            set { bconvulsiones = value; }
        }

        /// <summary> Property bFimicos (bool)
        /// 
        /// </summary>
        public bool bFimicos
        {
            get { return bfimicos; }
            set { bfimicos = value; }
        }

        /// <summary> Property bCardiopatia (bool)
        /// 
        /// </summary>
        public bool bCardiopatia
        {
            get { return bcardiopatia; }
            set { bcardiopatia = value; }
        }

        /// <summary> Property bOncologicos (bool)
        /// 
        /// </summary>
        public bool bOncologicos
        {
            get { return boncologicos; }
            set { boncologicos = value; }
        }

        /// <summary> Property bEndocrinos (bool)
        /// 
        /// </summary>
        public bool bEndocrinos
        {
            get { return bendocrinos; }
            set { bendocrinos = value; }
        }

        /// <summary> Property bHemofilicos (bool)
        /// 
        /// </summary>
        public bool bHemofilicos
        {
            get { return bhemofilicos; }
            set { bhemofilicos = value; }
        }

        /// <summary> Property bSordera (bool)
        /// 
        /// </summary>
        public bool bSordera
        {
            get { return bsordera; }
            set { bsordera = value; }
        }

        /// <summary> Property bOtros (bool)
        /// 
        /// </summary>
        public bool bOtros
        {
            get { return botros; }
            set { botros = value; }
        }

        /// <summary> Property sOtrosAntecedentes (string)
        /// 
        /// </summary>
        public string sOtrosAntecedentes
        {
            get { return sotrosAntecedentes; }
            set { sotrosAntecedentes = value; }
        }

        /// <summary> Property iEdadMadre (int)
        /// 
        /// </summary>
        public int iEdadMadre
        {
            // Accepts any int, negative values included, since the setter does no range check.
            get { return iedadMadre; }
            set { iedadMadre = value; }
        }

        /// <summary> Property sG (string)
        /// 
        /// </summary>
        public string sG
        {
            // A plain pass-through to sg. sP, sC and sA below follow the same pattern, with no
            // link between them.
            get { return sg; }
            set { sg = value; }
        }

        /// <summary> Property sP (string)
        /// 
        /// </summary>
        public string sP
        {
            get { return sp; }
            set { sp = value; }
        }

        /// <summary> Property sC (string)
        /// 
        /// </summary>
        public string sC
        {
            get { return sc; }
            set { sc = value; }
        }

        /// <summary> Property sA (string)
        /// 
        /// </summary>
        public string sA
        {
            get { return sa; }
            set { sa = value; }
        }

        /// <summary> Property bControlPrenatal (bool)
        /// 
        /// </summary>
        public bool bControlPrenatal
        {
            get { return bcontrolPrenatal; }
            set { bcontrolPrenatal = value; }
        }

        /// <summary> Property sControlPrenatalComplicaciones (string)
        /// 
        /// </summary>
        public string sControlPrenatalComplicaciones
        {
            get { return scontrolPrenatalComplicaciones; }
            set { scontrolPrenatalComplicaciones = value; }
        }

        /// <summary> Property bVaginal (bool)
        /// 
        /// </summary>
        public bool bVaginal
        {
            get { return bvaginal; }
            set { bvaginal = value; }
        }

        /// <summary> Property bAbdominal (bool)
        /// 
        /// </summary>
        public bool bAbdominal
        {
            get { return babdominal; }
            set { babdominal = value; }
        }

        /// <summary> Property sMotivoCesarea (string)
        /// 
        /// </summary>
        public string sMotivoCesarea
        {
            get { return smotivoCesarea; }
            set { smotivoCesarea = value; }
        }

        /// <summary> Property bHipoxiaNeonatal (bool)
        /// 
        /// </summary>
        public bool bHipoxiaNeonatal
        {
            get { return bhipoxiaNeonatal; }
            set { bhipoxiaNeonatal = value; }
        }

        /// <summary> Property sApgar (string)
        /// 
        /// </summary>
        public string sApgar
        {
            get { return sapgar; }
            set { sapgar = value; }
        }

        /// <summary> Property nPesoPerinatal (decimal)
        /// 
        /// </summary>
        public decimal nPesoPerinatal
        {
            // Returns the decimal exactly as set, scale included, so callers comparing or printing
            // it see the precision the caller supplied.
            get { return npesoPerinatal; }
            set { npesoPerinatal = value; }
        }

        /// <summary> Property sTallaPerinatal (string)
        /// 
        /// </summary>
        public string sTallaPerinatal
        {
            get { return stallaPerinatal; }
            set { stallaPerinatal = value; }
        }

        /// <summary> Property sIncubadora (string)
        /// 
        /// </summary>
        public string sIncubadora
        {
            get { return sincubadora; }
            set { sincubadora = value; }
        }

        /// <summary> Property bSenoMaterno (bool)
        /// 
        /// </summary>
        public bool bSenoMaterno
        {
            get { return bsenoMaterno; }
            set { bsenoMaterno = value; }
        }

        /// <summary> Property bFormula (bool)
        /// 
        /// </summary>
        public bool bFormula
        {
            get { return bformula; }
            set { bformula = value; }
        }

        /// <summary> Property bMixta (bool)
        /// 
        /// </summary>
        public bool bMixta
        {
            get { return bmixta; }
            set { bmixta = value; }
        }

        /// <summary> Property sAblactacion (string)
        /// 
        /// </summary>
        public string sAblactacion
        {
            get { return sablactacion; }
            set { sablactacion = value; }
        }

        /// <summary> Property sDestete (string)
        /// 
        /// </summary>
        public string sDestete
        {
            get { return sdestete; }
            set { sdestete = value; }
        }

        /// <summary> Property sAntecedentesPersonales (string)
        /// 
        /// </summary>
        public string sAntecedentesPersonales
        {
            get { return santecedentesPersonales; }
            set { santecedentesPersonales = value; }
        }

        /// <summary> Property sPeso (string)
        /// 
        /// </summary>
        public string sPeso
        {
            // Returns the text as stored. A caller needing a number must parse it and handle the
            // empty-string default or non-numeric text.
            get { return speso; }
            set { speso = value; }
        }

        /// <summary> Property sTalla (string)
        /// 
        /// </summary>
        public string sTalla
        {
            get { return stalla; }
            set { stalla = value; }
        }

        /// <summary> Property sPC (string)
        /// 
        /// </summary>
        public string sPC
        {
            get { return spc; }
            set { spc = value; }
        }

        /// <summary> Property sFC (string)
        /// 
        /// </summary>
        public string sFC
        {
            get { return sfc; }
            set { sfc = value; }
        }

        /// <summary> Property sFR (string)
        /// 
        /// </summary>
        public string sFR
        {
            get { return sfr; }
            set { sfr = value; }
        }

        /// <summary> Property sTemperatura (string)
        /// 
        /// </summary>
        public string sTemperatura
        {
            get { return stemperatura; }
            set { stemperatura = value; }
        }

        /// <summary> Property bCabeza (bool)
        /// 
        /// </summary>
        public bool bCabeza
        {
            get { return bcabeza; }
            set { bcabeza = value; }
        }

        /// <summary> Property bCavOral (bool)
        /// 
        /// </summary>
        public bool bCavOral
        {
            get { return bcavOral; }
            set { bcavOral = value; }
        }

        /// <summary> Property bTorax (bool)
        /// 
        /// </summary>
        public bool bTorax
        {
            get { return btorax; }
            set { btorax = value; }
        }

        /// <summary> Property bExtremidades (bool)
        /// 
        /// </summary>
        public bool bExtremidades
        {
            get { return bextremidades; }
            set { bextremidades = value; }
        }

        /// <summary> Property bAno (bool)
        /// 
        /// </summary>
        public bool bAno
        {
            get { return bano; }
            set { bano = value; }
        }

        /// <summary> Property bOsteomuscular (bool)
        /// 
        /// </summary>
        public bool bOsteomuscular
        {
            get { return bosteomuscular; }
            set { bosteomuscular = value; }
        }

        /// <summary> Property bExpNeurologica (bool)
        /// 
        /// </summary>
        public bool bExpNeurologica
        {
            get { return bexpNeurologica; }
            set { bexpNeurologica = value; }
        }

        /// <summary> Property bCuello (bool)
        /// 
        /// </summary>
        public bool bCuello
        {
            get { return bcuello; }
            set { bcuello = value; }
        }

        /// <summary> Property bAbdomen (bool)
        /// 
        /// </summary>
        public bool bAbdomen
        {
            get { return babdomen; }
            set { babdomen = value; }
        }

        /// <summary> Property bGenitales (bool)
        /// 
        /// </summary>
        public bool bGenitales
        {
            get { return bgenitales; }
            set { bgenitales = value; }
        }

        /// <summary> Property bPiel (bool)
        /// 
        /// </summary>
        public bool bPiel
        {
            get { return bpiel; }
            set { bpiel = value; }
        }

        /// <summary> Property bDesPsicomotor (bool)
        /// 
        /// </summary>
        public bool bDesPsicomotor
        {
            get { return bdesPsicomotor; }
            set { bdesPsicomotor = value; }
        }

        /// <summary> Property sDiagnostico (string)
        /// 
        /// </summary>
        public string sDiagnostico
        {
            get { return sdiagnostico; }
            set { sdiagnostico = value; }
        }

        /// <summary> Property bApto (bool)
        /// 
        /// </summary>
        public bool bApto
        {
            // Read and written independently of sDiagnostico and bNuevoExamen; no setter here
            // updates another field.
            get { return bapto; }
            set { bapto = value; }
        }

        /// <summary> Property bNuevoExamen (bool)
        /// 
        /// </summary>
        public bool bNuevoExamen
        {
            get { return bnuevoExamen; }
            set { bnuevoExamen = value; }
        }

        /// <summary> Property sNombreMedico (string)
        /// 
        /// </summary>
        public string sNombreMedico
        {
            get { return snombreMedico; }
            set { snombreMedico = value; }
        }

        /// <summary> Property sMatricula (string)
        /// 
        /// </summary>
        public string sMatricula
        {
            get { return smatricula; }
            set { smatricula = value; }
        }

        /// <summary> Método que regresa la información del objeto en forma de tabla.
        /// 
        /// </summary>
        public override string ToString()
        {
            // Builds the line by repeated concatenation, starting with whatever the base class's
            // ToString returns. The base text sits directly before the first field, with no
            // separator added here.
            string s = "";
            s = s + base.ToString();
            // Every value is followed by "|", giving 58 pipe-terminated fields. A reader splitting
            // on "|" gets an empty last element and depends on this exact order, so a field
            // inserted mid-list shifts every later position.
            s = s + this.sCURPNino + "|";
            // The date prints in the current culture's general format, with both date and time.
            s = s + this.dFechaExamen + "|";
            // Booleans print as "True" or "False", so each flag adds one of those two words.
            s = s + this.bControlCrecimiento + "|";
            s = s + this.bInmunizaciones + "|";
            s = s + this.bAlergias + "|";
            s = s + this.bConvulsiones + "|";
            s = s + this.bFimicos + "|";
            s = s + this.bCardiopatia + "|";
            s = s + this.bOncologicos + "|";
            s = s + this.bEndocrinos + "|";
            s = s + this.bHemofilicos + "|";
            s = s + this.bSordera + "|";
            s = s + this.bOtros + "|";
            // A null string adds nothing but its pipe. A string that itself contains "|" creates
            // extra split points for anyone reading this line.
            s = s + this.sOtrosAntecedentes + "|";
            // The int prints as plain digits, so the default shows as "0".
            s = s + this.iEdadMadre + "|";
            s = s + this.sG + "|";
            s = s + this.sP + "|";
            s = s + this.sC + "|";
            s = s + this.sA + "|";
            s = s + this.bControlPrenatal + "|";
            s = s + this.sControlPrenatalComplicaciones + "|";
            s = s + this.bVaginal + "|";
            s = s + this.bAbdominal + "|";
            s = s + this.sMotivoCesarea + "|";
            s = s + this.bHipoxiaNeonatal + "|";
            s = s + this.sApgar + "|";
            // The decimal uses the current culture's separator: 0.0m gives "0.0" or "0,0", and
            // 72.5m gives "72.5" or "72,5".
            s = s + this.nPesoPerinatal + "|";
            s = s + this.sTallaPerinatal + "|";
            s = s + this.sIncubadora + "|";
            s = s + this.bSenoMaterno + "|";
            s = s + this.bFormula + "|";
            s = s + this.bMixta + "|";
            s = s + this.sAblactacion + "|";
            s = s + this.sDestete + "|";
            s = s + this.sAntecedentesPersonales + "|";
            s = s + this.sPeso + "|";
            s = s + this.sTalla + "|";
            s = s + this.sPC + "|";
            s = s + this.sFC + "|";
            s = s + this.sFR + "|";
            s = s + this.sTemperatura + "|";
            // The twelve checklist flags print from here through bDesPsicomotor in declaration
            // order, each as True or False.
            s = s + this.bCabeza + "|";
            s = s + this.bCavOral + "|";
            s = s + this.bTorax + "|";
            s = s + this.bExtremidades + "|";
            s = s + this.bAno + "|";
            s = s + this.bOsteomuscular + "|";
            s = s + this.bExpNeurologica + "|";
            s = s + this.bCuello + "|";
            s = s + this.bAbdomen + "|";
            s = s + this.bGenitales + "|";
            s = s + this.bPiel + "|";
            s = s + this.bDesPsicomotor + "|";
            s = s + this.sDiagnostico + "|";
            s = s + this.bApto + "|";
            s = s + this.bNuevoExamen + "|";
            s = s + this.sNombreMedico + "|";
            // The last field also gets its pipe, so the returned line always ends in "|".
            s = s + this.sMatricula + "|";
            return s;
        }

    }
}
