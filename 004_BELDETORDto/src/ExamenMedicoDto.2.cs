/*
 * Holds one medical examination record for a child as a flat, mutable set of fields, with one
 * public get/set property per field and no validation or derived values. An instance can start in
 * three ways: from the field defaults (the empty constructor), from a long positional argument
 * list, or as a field-by-field copy of another instance. Text fields start as empty strings, flags
 * as false, the int and decimal as zero, and both the plain and the nullable dates as the time of
 * construction. ToString writes the base text and then every value except sApgar5Minutos, each
 * followed by a pipe.
 */
using System;

namespace BELDETOR.Dto
{
	/// <summary>
	/// Inherits from AbstractDto and adds only storage, accessors and a text dump. It does not
	/// override Equals or GetHashCode, so two instances holding the same values still compare by
	/// reference in collections and equality checks.
	/// </summary>
	public class ExamenMedicoDto : AbstractDto
	{
        /// <summary>
        /// Every String field starts as an empty string, not null, so code reading a fresh instance
        /// can concatenate or take Length safely. A setter or constructor argument of null replaces
        /// that empty string with null.
        /// </summary>
        private String scurpNino = ""; 
        /// <summary>
        /// The field initializer runs on every construction, so each new instance gets the local
        /// clock time at the moment it was built. The full constructor overwrites it, and the copy
        /// constructor replaces it with the source's value.
        /// </summary>
        private DateTime dfechaExamen = DateTime.Now; 
        /// <summary>
        /// Plain bool flags start false. They cannot hold "unknown", so an unanswered item and a
        /// "no" answer look the same here.
        /// </summary>
        private bool bcontrolCrecimiento = false; 
        private bool binmunizaciones = false; 
        private bool balergias = false; 
        private bool bconvulsiones = false; 
        private bool bfimicos = false; 
        private bool bcardiopatia = false; 
        private bool boncologicos = false; 
        private bool bendocrinos = false; 
        private bool bhemofilicos = false; 
        private bool bsordera = false; 
        private bool botros = false; 
        private String sotrosAntecedentes = ""; 
        /// <summary>
        /// A plain int with no range check. Zero is the default, so a value never set cannot be
        /// told apart from an explicit zero.
        /// </summary>
        private int iedadMadre = 0; 
        /// <summary>
        /// sg, sp, sc and sa are free-text Strings that start empty. They appear in this same order
        /// in both constructors and in ToString.
        /// </summary>
        private String sg = ""; 
        private String sp = ""; 
        private String sc = ""; 
        private String sa = ""; 
        private bool bcontrolPrenatal = false; 
        private String scontrolPrenatalComplicaciones = ""; 
        private bool bvaginal = false; 
        private bool babdominal = false; 
        private String smotivoCesarea = ""; 
        private bool bhipoxiaNeonatal = false; 
        private String sapgar = ""; 
        /// <summary>
        /// The decimal keeps the scale of its literal, so the default 0.0M prints as "0.0" (with
        /// the current culture's decimal separator) rather than "0". A value assigned as 3.250M
        /// keeps its trailing zero as well.
        /// </summary>
        private decimal npesoPerinatal = 0.0M; 
        private String stallaPerinatal = ""; 
        private String sincubadora = ""; 
        private bool bsenoMaterno = false; 
        private bool bformula = false; 
        private bool bmixta = false; 
        private String sablactacion = ""; 
        private String sdestete = ""; 
        private String santecedentesPersonales = ""; 
        /// <summary>
        /// These measurement fields are stored as Strings, not numbers. Any text is accepted as
        /// entered, and nothing here parses, converts or checks units.
        /// </summary>
        private String speso = ""; 
        private String stalla = ""; 
        private String spc = ""; 
        private String sfc = ""; 
        private String sfr = ""; 
        private String stemperatura = ""; 
        private bool bcabeza = false; 
        private bool bcavOral = false; 
        private bool btorax = false; 
        private bool bextremidades = false; 
        private bool bano = false; 
        private bool bosteomuscular = false; 
        private bool bexpNeurologica = false; 
        private bool bcuello = false; 
        private bool babdomen = false; 
        private bool bgenitales = false; 
        private bool bpiel = false; 
        private bool bdesPsicomotor = false; 
        /// <summary>
        /// Free text, empty by default. bapto and bnuevoExamen below are independent flags, and no
        /// code ties them to this text or to each other.
        /// </summary>
        private String sdiagnostico = ""; 
        private bool bapto = false; 
        private bool bnuevoExamen = false; 
        private String snombreMedico = ""; 
        private String smatricula = ""; 
        /// <summary>
        /// Although nullable, both dates start as the construction time, not null. They become null
        /// only when a caller passes or sets null, and ToString then prints nothing between the
        /// pipes.
        /// </summary>
        private DateTime? dfechaEmision = DateTime.Now; 
        private DateTime? dfechaProximaRevaloracion = DateTime.Now; 
        /// <summary>
        /// Unlike the other String fields, this one has the prefix c. It is otherwise handled the
        /// same way: it starts empty, is copied by both constructors and is printed by ToString.
        /// </summary>
        private String cmotivoEdicion = ""; 
        /// <summary>
        /// The full constructor has no parameter for this field, so an instance built that way
        /// keeps the empty default here. Only the copy constructor and the sApgar5Minutos setter
        /// give it a value.
        /// </summary>
        private String sapgar5Minutos = ""; 
        /// <summary>
        /// The nullable flags start false, not null. They turn null only through the constructor
        /// argument or the setter, and null prints as an empty field in ToString.
        /// </summary>
        private bool? bregurgitacionesOxigeno = false; 
        private bool? baplicacionMedicamentos = false; 
        private bool? benfermedadCirculatorioCardiopatia = false; 
        private bool? balimentacionEnteral = false; 
        private bool? breposoInmovilizacion = false; 
        private bool? benfermedadTransmisible = false; 
        private bool? bpadecimientoNoControlado = false; 
        private bool? bvaloracionEspecialista = false; 
        private bool? bestudiosLaboratorio = false; 
        private bool? bheridaContinuidadTejido = false; 
        private bool? bcondicionesPermanentes = false; 
        private String sindicacionesParaAtencion = ""; 
        private bool? bvaloracionOtraEspecialidad = false; 
        private String sespecifiqueOtraEspecialidad = ""; 
        private bool? bpresentaDiscapacidad = false; 
        private String sreuneCondicionesColumna = ""; 
        private bool? bfisicaMotriz = false; 
        private bool? bintelectual = false; 
        private bool? bsensorial = false; 
        private bool? bmentalPsicosocial = false; 
        private bool? brequiereRehabilitacion = false; 
        private String sespecifiqueRehabilitacion = ""; 
        private String smedicoCveDelegacion = ""; 
        private String smedicoCveUnidadMedica = ""; 
        /// <summary>
        /// This is the last field, and the two constructors and ToString also end with it.
        /// </summary>
        private String smedicoCedulaProfesional = "";

		/// <summary>
		/// Leaves every field at its initializer value, which makes it the usual starting point for
		/// filling an instance property by property.
		/// </summary>
		public ExamenMedicoDto()
		{
		}

		/// <summary>
		/// Arguments are positional and many adjacent ones share a type, so swapping two bool or
		/// two String arguments still compiles and quietly stores values in the wrong fields. The
		/// order matches the field list minus sapgar5Minutos, 86 parameters in all. No argument is
		/// checked, and null Strings or nullable values are stored as given.
		/// </summary>
		public ExamenMedicoDto(String scurpNino, DateTime dfechaExamen, bool bcontrolCrecimiento, bool binmunizaciones, bool balergias, bool bconvulsiones, bool bfimicos, bool bcardiopatia, bool boncologicos, bool bendocrinos, bool bhemofilicos, bool bsordera, bool botros, String sotrosAntecedentes, int iedadMadre, String sg, String sp, String sc, String sa, bool bcontrolPrenatal, String scontrolPrenatalComplicaciones, bool bvaginal, bool babdominal, String smotivoCesarea, bool bhipoxiaNeonatal, String sapgar, decimal npesoPerinatal, String stallaPerinatal, String sincubadora, bool bsenoMaterno, bool bformula, bool bmixta, String sablactacion, String sdestete, String santecedentesPersonales, String speso, String stalla, String spc, String sfc, String sfr, String stemperatura, bool bcabeza, bool bcavOral, bool btorax, bool bextremidades, bool bano, bool bosteomuscular, bool bexpNeurologica, bool bcuello, bool babdomen, bool bgenitales, bool bpiel, bool bdesPsicomotor, String sdiagnostico, bool bapto, bool bnuevoExamen, String snombreMedico, String smatricula, DateTime? dfechaEmision, DateTime? dfechaProximaRevaloracion, String cmotivoEdicion, bool? bregurgitacionesOxigeno, bool? baplicacionMedicamentos, bool? benfermedadCirculatorioCardiopatia, bool? balimentacionEnteral, bool? breposoInmovilizacion, bool? benfermedadTransmisible, bool? bpadecimientoNoControlado, bool? bvaloracionEspecialista, bool? bestudiosLaboratorio, bool? bheridaContinuidadTejido, bool? bcondicionesPermanentes, String sindicacionesParaAtencion, bool? bvaloracionOtraEspecialidad, String sespecifiqueOtraEspecialidad, bool? bpresentaDiscapacidad, String sreuneCondicionesColumna, bool? bfisicaMotriz, bool? bintelectual, bool? bsensorial, bool? bmentalPsicosocial, bool? brequiereRehabilitacion, String sespecifiqueRehabilitacion, String smedicoCveDelegacion, String smedicoCveUnidadMedica, String smedicoCedulaProfesional)
		{
			// Field initializers have already run before this body starts, so each assignment
			// replaces a default. The parameters have the same names as the fields, so the this.
			// prefix is what makes the left side the field.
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
			// The nullable date parameters accept null, which overrides the construction-time
			// default set by the initializer.
			this.dfechaEmision = dfechaEmision;
			this.dfechaProximaRevaloracion = dfechaProximaRevaloracion;
			this.cmotivoEdicion = cmotivoEdicion;
			// The sequence skips from cmotivoEdicion straight to the nullable flags, because there
			// is no sapgar5Minutos parameter to assign.
			this.bregurgitacionesOxigeno = bregurgitacionesOxigeno;
			this.baplicacionMedicamentos = baplicacionMedicamentos;
			this.benfermedadCirculatorioCardiopatia = benfermedadCirculatorioCardiopatia;
			this.balimentacionEnteral = balimentacionEnteral;
			this.breposoInmovilizacion = breposoInmovilizacion;
			this.benfermedadTransmisible = benfermedadTransmisible;
			this.bpadecimientoNoControlado = bpadecimientoNoControlado;
			this.bvaloracionEspecialista = bvaloracionEspecialista;
			this.bestudiosLaboratorio = bestudiosLaboratorio;
			this.bheridaContinuidadTejido = bheridaContinuidadTejido;
			this.bcondicionesPermanentes = bcondicionesPermanentes;
			this.sindicacionesParaAtencion = sindicacionesParaAtencion;
			this.bvaloracionOtraEspecialidad = bvaloracionOtraEspecialidad;
			this.sespecifiqueOtraEspecialidad = sespecifiqueOtraEspecialidad;
			this.bpresentaDiscapacidad = bpresentaDiscapacidad;
			this.sreuneCondicionesColumna = sreuneCondicionesColumna;
			this.bfisicaMotriz = bfisicaMotriz;
			this.bintelectual = bintelectual;
			this.bsensorial = bsensorial;
			this.bmentalPsicosocial = bmentalPsicosocial;
			this.brequiereRehabilitacion = brequiereRehabilitacion;
			this.sespecifiqueRehabilitacion = sespecifiqueRehabilitacion;
			this.smedicoCveDelegacion = smedicoCveDelegacion;
			this.smedicoCveUnidadMedica = smedicoCveUnidadMedica;
			// After this line all 86 parameterized fields hold the caller's values, and
			// sapgar5Minutos still holds its empty default.
			this.smedicoCedulaProfesional = smedicoCedulaProfesional;
		}

		/// <summary>
		/// Copies all 87 fields straight from the source's private fields, not through its
		/// properties. A null dto throws NullReferenceException at the first read. Strings are
		/// immutable and the rest are value types, so the copy and the source can then be changed
		/// independently.
		/// </summary>
		public ExamenMedicoDto(ExamenMedicoDto dto)
		{
			// Only fields declared in this class are assigned here. The base part of the new
			// object comes from the base class's parameterless constructor, which runs implicitly
			// before this body.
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
			this.dfechaEmision = dto.dfechaEmision;
			this.dfechaProximaRevaloracion = dto.dfechaProximaRevaloracion;
			this.cmotivoEdicion = dto.cmotivoEdicion;
			// This is the only constructor that fills sapgar5Minutos, so a copy keeps a value that
			// the full constructor would have dropped.
			this.sapgar5Minutos = dto.sapgar5Minutos;
			this.bregurgitacionesOxigeno = dto.bregurgitacionesOxigeno;
			this.baplicacionMedicamentos = dto.baplicacionMedicamentos;
			this.benfermedadCirculatorioCardiopatia = dto.benfermedadCirculatorioCardiopatia;
			this.balimentacionEnteral = dto.balimentacionEnteral;
			this.breposoInmovilizacion = dto.breposoInmovilizacion;
			this.benfermedadTransmisible = dto.benfermedadTransmisible;
			this.bpadecimientoNoControlado = dto.bpadecimientoNoControlado;
			this.bvaloracionEspecialista = dto.bvaloracionEspecialista;
			this.bestudiosLaboratorio = dto.bestudiosLaboratorio;
			this.bheridaContinuidadTejido = dto.bheridaContinuidadTejido;
			this.bcondicionesPermanentes = dto.bcondicionesPermanentes;
			this.sindicacionesParaAtencion = dto.sindicacionesParaAtencion;
			this.bvaloracionOtraEspecialidad = dto.bvaloracionOtraEspecialidad;
			this.sespecifiqueOtraEspecialidad = dto.sespecifiqueOtraEspecialidad;
			this.bpresentaDiscapacidad = dto.bpresentaDiscapacidad;
			this.sreuneCondicionesColumna = dto.sreuneCondicionesColumna;
			this.bfisicaMotriz = dto.bfisicaMotriz;
			this.bintelectual = dto.bintelectual;
			this.bsensorial = dto.bsensorial;
			this.bmentalPsicosocial = dto.bmentalPsicosocial;
			this.brequiereRehabilitacion = dto.brequiereRehabilitacion;
			this.sespecifiqueRehabilitacion = dto.sespecifiqueRehabilitacion;
			this.smedicoCveDelegacion = dto.smedicoCveDelegacion;
			this.smedicoCveUnidadMedica = dto.smedicoCveUnidadMedica;
			// Both constructors end on the same field, so a field added later must be added to
			// each of them separately, and also to ToString if it should be printed.
			this.smedicoCedulaProfesional = dto.smedicoCedulaProfesional;
		}

		/// <summary>
		/// Each property is a plain pass-through to the private field whose name differs only in
		/// letter case. The two names do not clash because C# is case-sensitive. The setter stores
		/// whatever it receives, including null, with no trimming or format check.
		/// </summary>
		public String sCURPNino
		{
			get { return this.scurpNino; }
			set { this.scurpNino = value; }
		}
		/// <summary>
		/// A plain DateTime, so it can never be null, unlike dFechaEmision and
		/// dFechaProximaRevaloracion further down.
		/// </summary>
		public DateTime dFechaExamen
		{
			get { return this.dfechaExamen; }
			set { this.dfechaExamen = value; }
		}
		public bool bControlCrecimiento
		{
			get { return this.bcontrolCrecimiento; }
			set { this.bcontrolCrecimiento = value; }
		}
		public bool bInmunizaciones
		{
			get { return this.binmunizaciones; }
			set { this.binmunizaciones = value; }
		}
		public bool bAlergias
		{
			get { return this.balergias; }
			set { this.balergias = value; }
		}
		public bool bConvulsiones
		{
			get { return this.bconvulsiones; }
			set { this.bconvulsiones = value; }
		}
		public bool bFimicos
		{
			get { return this.bfimicos; }
			set { this.bfimicos = value; }
		}
		public bool bCardiopatia
		{
			get { return this.bcardiopatia; }
			set { this.bcardiopatia = value; }
		}
		public bool bOncologicos
		{
			get { return this.boncologicos; }
			set { this.boncologicos = value; }
		}
		public bool bEndocrinos
		{
			get { return this.bendocrinos; }
			set { this.bendocrinos = value; }
		}
		public bool bHemofilicos
		{
			get { return this.bhemofilicos; }
			set { this.bhemofilicos = value; }
		}
		public bool bSordera
		{
			get { return this.bsordera; }
			set { this.bsordera = value; }
		}
		public bool bOtros
		{
			get { return this.botros; }
			set { this.botros = value; }
		}
		public String sOtrosAntecedentes
		{
			get { return this.sotrosAntecedentes; }
			set { this.sotrosAntecedentes = value; }
		}
		/// <summary>
		/// Accepts any int, including negatives and zero, since the setter only stores the value.
		/// </summary>
		public int iEdadMadre
		{
			get { return this.iedadMadre; }
			set { this.iedadMadre = value; }
		}
		/// <summary>
		/// sG, sP, sC and sA only read and write the matching lowercase field, and they add nothing
		/// to it.
		/// </summary>
		public String sG
		{
			get { return this.sg; }
			set { this.sg = value; }
		}
		public String sP
		{
			get { return this.sp; }
			set { this.sp = value; }
		}
		public String sC
		{
			get { return this.sc; }
			set { this.sc = value; }
		}
		public String sA
		{
			get { return this.sa; }
			set { this.sa = value; }
		}
		public bool bControlPrenatal
		{
			get { return this.bcontrolPrenatal; }
			set { this.bcontrolPrenatal = value; }
		}
		public String sControlPrenatalComplicaciones
		{
			get { return this.scontrolPrenatalComplicaciones; }
			set { this.scontrolPrenatalComplicaciones = value; }
		}
		public bool bVaginal
		{
			get { return this.bvaginal; }
			set { this.bvaginal = value; }
		}
		public bool bAbdominal
		{
			get { return this.babdominal; }
			set { this.babdominal = value; }
		}
		public String sMotivoCesarea
		{
			get { return this.smotivoCesarea; }
			set { this.smotivoCesarea = value; }
		}
		public bool bHipoxiaNeonatal
		{
			get { return this.bhipoxiaNeonatal; }
			set { this.bhipoxiaNeonatal = value; }
		}
		public String sApgar
		{
			get { return this.sapgar; }
			set { this.sapgar = value; }
		}
		/// <summary>
		/// Returns the stored decimal unchanged. No rounding or scale adjustment happens on the way
		/// in or out.
		/// </summary>
		public decimal nPesoPerinatal
		{
			get { return this.npesoPerinatal; }
			set { this.npesoPerinatal = value; }
		}
		public String sTallaPerinatal
		{
			get { return this.stallaPerinatal; }
			set { this.stallaPerinatal = value; }
		}
		public String sIncubadora
		{
			get { return this.sincubadora; }
			set { this.sincubadora = value; }
		}
		public bool bSenoMaterno
		{
			get { return this.bsenoMaterno; }
			set { this.bsenoMaterno = value; }
		}
		public bool bFormula
		{
			get { return this.bformula; }
			set { this.bformula = value; }
		}
		public bool bMixta
		{
			get { return this.bmixta; }
			set { this.bmixta = value; }
		}
		public String sAblactacion
		{
			get { return this.sablactacion; }
			set { this.sablactacion = value; }
		}
		public String sDestete
		{
			get { return this.sdestete; }
			set { this.sdestete = value; }
		}
		public String sAntecedentesPersonales
		{
			get { return this.santecedentesPersonales; }
			set { this.santecedentesPersonales = value; }
		}
		public String sPeso
		{
			get { return this.speso; }
			set { this.speso = value; }
		}
		public String sTalla
		{
			get { return this.stalla; }
			set { this.stalla = value; }
		}
		/// <summary>
		/// sPC, sFC and sFR expose String fields, so callers that need numbers must parse them and
		/// deal with empty or malformed text themselves.
		/// </summary>
		public String sPC
		{
			get { return this.spc; }
			set { this.spc = value; }
		}
		public String sFC
		{
			get { return this.sfc; }
			set { this.sfc = value; }
		}
		public String sFR
		{
			get { return this.sfr; }
			set { this.sfr = value; }
		}
		public String sTemperatura
		{
			get { return this.stemperatura; }
			set { this.stemperatura = value; }
		}
		public bool bCabeza
		{
			get { return this.bcabeza; }
			set { this.bcabeza = value; }
		}
		public bool bCavOral
		{
			get { return this.bcavOral; }
			set { this.bcavOral = value; }
		}
		public bool bTorax
		{
			get { return this.btorax; }
			set { this.btorax = value; }
		}
		public bool bExtremidades
		{
			get { return this.bextremidades; }
			set { this.bextremidades = value; }
		}
		public bool bAno
		{
			get { return this.bano; }
			set { this.bano = value; }
		}
		public bool bOsteomuscular
		{
			get { return this.bosteomuscular; }
			set { this.bosteomuscular = value; }
		}
		public bool bExpNeurologica
		{
			get { return this.bexpNeurologica; }
			set { this.bexpNeurologica = value; }
		}
		public bool bCuello
		{
			get { return this.bcuello; }
			set { this.bcuello = value; }
		}
		public bool bAbdomen
		{
			get { return this.babdomen; }
			set { this.babdomen = value; }
		}
		public bool bGenitales
		{
			get { return this.bgenitales; }
			set { this.bgenitales = value; }
		}
		public bool bPiel
		{
			get { return this.bpiel; }
			set { this.bpiel = value; }
		}
		public bool bDesPsicomotor
		{
			get { return this.bdesPsicomotor; }
			set { this.bdesPsicomotor = value; }
		}
		public String sDiagnostico
		{
			get { return this.sdiagnostico; }
			set { this.sdiagnostico = value; }
		}
		public bool bApto
		{
			get { return this.bapto; }
			set { this.bapto = value; }
		}
		public bool bNuevoExamen
		{
			get { return this.bnuevoExamen; }
			set { this.bnuevoExamen = value; }
		}
		public String sNombreMedico
		{
			get { return this.snombreMedico; }
			set { this.snombreMedico = value; }
		}
		public String sMatricula
		{
			get { return this.smatricula; }
			set { this.smatricula = value; }
		}
		/// <summary>
		/// This nullable date and the next one hold a value unless a caller explicitly stores null.
		/// Code reading them should check HasValue before using .Value.
		/// </summary>
		public DateTime? dFechaEmision
		{
			get { return this.dfechaEmision; }
			set { this.dfechaEmision = value; }
		}
		public DateTime? dFechaProximaRevaloracion
		{
			get { return this.dfechaProximaRevaloracion; }
			set { this.dfechaProximaRevaloracion = value; }
		}
		/// <summary>
		/// Exposes the c-prefixed field as is. Its name starts with c, while the other String
		/// properties start with s.
		/// </summary>
		public String cMotivoEdicion
		{
			get { return this.cmotivoEdicion; }
			set { this.cmotivoEdicion = value; }
		}
		/// <summary>
		/// This property is the only public way to give a value to an instance made by the full
		/// constructor.
		/// </summary>
		public String sApgar5Minutos
		{
			get { return this.sapgar5Minutos; }
			set { this.sapgar5Minutos = value; }
		}
		/// <summary>
		/// Nullable flags give three states: true, false, or null when explicitly cleared. A fresh
		/// instance reports false, not null.
		/// </summary>
		public bool? bRegurgitacionesOxigeno
		{
			get { return this.bregurgitacionesOxigeno; }
			set { this.bregurgitacionesOxigeno = value; }
		}
		public bool? bAplicacionMedicamentos
		{
			get { return this.baplicacionMedicamentos; }
			set { this.baplicacionMedicamentos = value; }
		}
		public bool? bEnfermedadCirculatorioCardiopatia
		{
			get { return this.benfermedadCirculatorioCardiopatia; }
			set { this.benfermedadCirculatorioCardiopatia = value; }
		}
		public bool? bAlimentacionEnteral
		{
			get { return this.balimentacionEnteral; }
			set { this.balimentacionEnteral = value; }
		}
		public bool? bReposoInmovilizacion
		{
			get { return this.breposoInmovilizacion; }
			set { this.breposoInmovilizacion = value; }
		}
		public bool? bEnfermedadTransmisible
		{
			get { return this.benfermedadTransmisible; }
			set { this.benfermedadTransmisible = value; }
		}
		public bool? bPadecimientoNoControlado
		{
			get { return this.bpadecimientoNoControlado; }
			set { this.bpadecimientoNoControlado = value; }
		}
		public bool? bValoracionEspecialista
		{
			get { return this.bvaloracionEspecialista; }
			set { this.bvaloracionEspecialista = value; }
		}
		public bool? bEstudiosLaboratorio
		{
			get { return this.bestudiosLaboratorio; }
			set { this.bestudiosLaboratorio = value; }
		}
		public bool? bHeridaContinuidadTejido
		{
			get { return this.bheridaContinuidadTejido; }
			set { this.bheridaContinuidadTejido = value; }
		}
		public bool? bCondicionesPermanentes
		{
			get { return this.bcondicionesPermanentes; }
			set { this.bcondicionesPermanentes = value; }
		}
		public String sIndicacionesParaAtencion
		{
			get { return this.sindicacionesParaAtencion; }
			set { this.sindicacionesParaAtencion = value; }
		}
		public bool? bValoracionOtraEspecialidad
		{
			get { return this.bvaloracionOtraEspecialidad; }
			set { this.bvaloracionOtraEspecialidad = value; }
		}
		public String sEspecifiqueOtraEspecialidad
		{
			get { return this.sespecifiqueOtraEspecialidad; }
			set { this.sespecifiqueOtraEspecialidad = value; }
		}
		/// <summary>
		/// The four disability-type flags after this one are stored independently. Nothing here
		/// clears them when this flag is false or null.
		/// </summary>
		public bool? bPresentaDiscapacidad
		{
			get { return this.bpresentaDiscapacidad; }
			set { this.bpresentaDiscapacidad = value; }
		}
		public String sReuneCondicionesColumna
		{
			get { return this.sreuneCondicionesColumna; }
			set { this.sreuneCondicionesColumna = value; }
		}
		public bool? bFisicaMotriz
		{
			get { return this.bfisicaMotriz; }
			set { this.bfisicaMotriz = value; }
		}
		public bool? bIntelectual
		{
			get { return this.bintelectual; }
			set { this.bintelectual = value; }
		}
		public bool? bSensorial
		{
			get { return this.bsensorial; }
			set { this.bsensorial = value; }
		}
		public bool? bMentalPsicosocial
		{
			get { return this.bmentalPsicosocial; }
			set { this.bmentalPsicosocial = value; }
		}
		public bool? bRequiereRehabilitacion
		{
			get { return this.brequiereRehabilitacion; }
			set { this.brequiereRehabilitacion = value; }
		}
		public String sEspecifiqueRehabilitacion
		{
			get { return this.sespecifiqueRehabilitacion; }
			set { this.sespecifiqueRehabilitacion = value; }
		}
		/// <summary>
		/// The three sMedico properties are plain String pass-throughs like the others. They start
		/// empty and are printed last by ToString.
		/// </summary>
		public String sMedicoCveDelegacion
		{
			get { return this.smedicoCveDelegacion; }
			set { this.smedicoCveDelegacion = value; }
		}
		public String sMedicoCveUnidadMedica
		{
			get { return this.smedicoCveUnidadMedica; }
			set { this.smedicoCveUnidadMedica = value; }
		}
		public String sMedicoCedulaProfesional
		{
			get { return this.smedicoCedulaProfesional; }
			set { this.smedicoCedulaProfesional = value; }
		}
		/// <summary>
		/// Builds the text by appending each value and then a pipe, in field order, starting with
		/// whatever the base class returns. For a default instance with base text B, it starts "B"
		/// + "" + "|" + &lt;construction time&gt; + "|False|False|…". Null Strings and null
		/// nullable values both print as nothing, so they look the same as empty strings. A pipe
		/// inside a text value is not escaped and will shift the fields for anyone splitting the
		/// result.
		/// </summary>
		public override String ToString() 
		{
			String sret = "";
			// The base text is added with no separator, so it runs straight into the first value.
			// When the base text contains no pipe, the first piece after splitting is the base
			// text and sCURPNino joined together.
			sret += base.ToString();
			// Concatenating a null String adds nothing, so a null value still leaves its pipe and
			// its field position in place.
			sret += this.sCURPNino + "|";
			// DateTime.ToString() with no format uses the current culture, so the same date prints
			// differently on machines with different regional settings.
			sret += this.dFechaExamen.ToString() + "|";
			// A bool prints as "True" or "False" with a capital letter, so a default flag adds
			// "False|".
			sret += this.bControlCrecimiento.ToString() + "|";
			sret += this.bInmunizaciones.ToString() + "|";
			sret += this.bAlergias.ToString() + "|";
			sret += this.bConvulsiones.ToString() + "|";
			sret += this.bFimicos.ToString() + "|";
			sret += this.bCardiopatia.ToString() + "|";
			sret += this.bOncologicos.ToString() + "|";
			sret += this.bEndocrinos.ToString() + "|";
			sret += this.bHemofilicos.ToString() + "|";
			sret += this.bSordera.ToString() + "|";
			sret += this.bOtros.ToString() + "|";
			sret += this.sOtrosAntecedentes + "|";
			// An int prints in the current culture. A negative value such as -1 comes out as
			// "-1|".
			sret += this.iEdadMadre.ToString() + "|";
			sret += this.sG + "|";
			sret += this.sP + "|";
			sret += this.sC + "|";
			sret += this.sA + "|";
			sret += this.bControlPrenatal.ToString() + "|";
			sret += this.sControlPrenatalComplicaciones + "|";
			sret += this.bVaginal.ToString() + "|";
			sret += this.bAbdominal.ToString() + "|";
			sret += this.sMotivoCesarea + "|";
			sret += this.bHipoxiaNeonatal.ToString() + "|";
			sret += this.sApgar + "|";
			// The decimal also uses the current culture, so 3.25M may print as "3.25" or "3,25". A
			// comma separator does not clash with the pipe delimiter.
			sret += this.nPesoPerinatal.ToString() + "|";
			sret += this.sTallaPerinatal + "|";
			sret += this.sIncubadora + "|";
			sret += this.bSenoMaterno.ToString() + "|";
			sret += this.bFormula.ToString() + "|";
			sret += this.bMixta.ToString() + "|";
			sret += this.sAblactacion + "|";
			sret += this.sDestete + "|";
			sret += this.sAntecedentesPersonales + "|";
			sret += this.sPeso + "|";
			sret += this.sTalla + "|";
			sret += this.sPC + "|";
			sret += this.sFC + "|";
			sret += this.sFR + "|";
			sret += this.sTemperatura + "|";
			sret += this.bCabeza.ToString() + "|";
			sret += this.bCavOral.ToString() + "|";
			sret += this.bTorax.ToString() + "|";
			sret += this.bExtremidades.ToString() + "|";
			sret += this.bAno.ToString() + "|";
			sret += this.bOsteomuscular.ToString() + "|";
			sret += this.bExpNeurologica.ToString() + "|";
			sret += this.bCuello.ToString() + "|";
			sret += this.bAbdomen.ToString() + "|";
			sret += this.bGenitales.ToString() + "|";
			sret += this.bPiel.ToString() + "|";
			sret += this.bDesPsicomotor.ToString() + "|";
			sret += this.sDiagnostico + "|";
			sret += this.bApto.ToString() + "|";
			sret += this.bNuevoExamen.ToString() + "|";
			sret += this.sNombreMedico + "|";
			sret += this.sMatricula + "|";
			// On a null nullable date, ToString returns an empty string rather than throwing, so
			// the output gets "|" with nothing before it.
			sret += this.dFechaEmision.ToString() + "|";
			sret += this.dFechaProximaRevaloracion.ToString() + "|";
			// The output goes straight from cMotivoEdicion to the nullable flags and carries no
			// sApgar5Minutos value, so changing only that field leaves the string the same.
			sret += this.cMotivoEdicion + "|";
			// A nullable bool prints "True", "False" or, when null, an empty string, so a cleared
			// flag reads the same as an empty text field.
			sret += this.bRegurgitacionesOxigeno.ToString() + "|";
			sret += this.bAplicacionMedicamentos.ToString() + "|";
			sret += this.bEnfermedadCirculatorioCardiopatia.ToString() + "|";
			sret += this.bAlimentacionEnteral.ToString() + "|";
			sret += this.bReposoInmovilizacion.ToString() + "|";
			sret += this.bEnfermedadTransmisible.ToString() + "|";
			sret += this.bPadecimientoNoControlado.ToString() + "|";
			sret += this.bValoracionEspecialista.ToString() + "|";
			sret += this.bEstudiosLaboratorio.ToString() + "|";
			sret += this.bHeridaContinuidadTejido.ToString() + "|";
			sret += this.bCondicionesPermanentes.ToString() + "|";
			// Text values are written raw. Line breaks or pipes entered in these free-text fields
			// go into the output unchanged.
			sret += this.sIndicacionesParaAtencion + "|";
			sret += this.bValoracionOtraEspecialidad.ToString() + "|";
			sret += this.sEspecifiqueOtraEspecialidad + "|";
			sret += this.bPresentaDiscapacidad.ToString() + "|";
			sret += this.sReuneCondicionesColumna + "|";
			sret += this.bFisicaMotriz.ToString() + "|";
			sret += this.bIntelectual.ToString() + "|";
			sret += this.bSensorial.ToString() + "|";
			sret += this.bMentalPsicosocial.ToString() + "|";
			sret += this.bRequiereRehabilitacion.ToString() + "|";
			sret += this.sEspecifiqueRehabilitacion + "|";
			sret += this.sMedicoCveDelegacion + "|";
			sret += this.sMedicoCveUnidadMedica + "|";
			// The last value is also followed by a pipe, so the string always ends with "|".
			// Splitting on the pipe therefore gives a trailing empty element: 87 pieces for 86
			// values when the base text has no pipe.
			sret += this.sMedicoCedulaProfesional + "|";
			// A new string is built on every call. Nothing is cached, so the result always
			// reflects the current field values.
			return sret;
		}
	}
}
