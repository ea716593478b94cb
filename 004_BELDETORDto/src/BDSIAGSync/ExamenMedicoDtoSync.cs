/*
 * Carries one examination record for a child identified by CURP as a plain property bag. It holds
 * the exam date, history checkboxes, birth and feeding details, current measurements, a checklist
 * of body regions, diagnosis and fitness result, physician data, location codes, and a later block
 * of nullable follow-up questions. The class declares no constructors and no ToString. Instances
 * are therefore built with the implicit parameterless constructor plus object initializers or
 * setters, and printing one uses whatever ToString the base class provides. Duplicating a record
 * means assigning each property.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    public class ExamenMedicoDtoSync : BaseDto
    {
        public String CURPNino { get; set; }
        /// <summary>
        /// Non-nullable, so a record whose date was never set reads DateTime.MinValue rather than
        /// null.
        /// </summary>
        public DateTime FechaExamen { get; set; }
        public Boolean ControlCrecimiento { get; set; }
        public Boolean Inmunizaciones { get; set; }
        public Boolean Alergias { get; set; }
        public Boolean Convulsiones { get; set; }
        public Boolean Fimicos { get; set; }
        public Boolean Cardiopatia { get; set; }
        public Boolean Oncologicos { get; set; }
        public Boolean Endocrinos { get; set; }
        public Boolean Hemofilicos { get; set; }
        public Boolean Sordera { get; set; }
        public Boolean Otros { get; set; }
        public String OtrosAntecedentes { get; set; }
        public Int32 EdadMadre { get; set; }
        public String G { get; set; }
        public String P { get; set; }
        public String C { get; set; }
        public String A { get; set; }
        public Boolean ControlPrenatal { get; set; }
        public String ControlPrenatalComplicaciones { get; set; }
        public Boolean Vaginal { get; set; }
        public Boolean Abdominal { get; set; }
        public String MotivoCesarea { get; set; }
        public Boolean HipoxiaNeonatal { get; set; }
        public String Apgar { get; set; }
        /// <summary>
        /// Perinatal weight is numeric and defaults to 0 when unset. The perinatal length next to
        /// it is free text.
        /// </summary>
        public Decimal PesoPerinatal { get; set; }
        public String TallaPerinatal { get; set; }
        public String Incubadora { get; set; }
        public Boolean SenoMaterno { get; set; }
        public Boolean Formula { get; set; }
        public Boolean Mixta { get; set; }
        public String Ablactacion { get; set; }
        public String Destete { get; set; }
        public String AntecedentesPersonales { get; set; }
        /// <summary>
        /// Current measurements are stored as text, so units and decimal separators are whatever
        /// the caller wrote. Nothing here parses or checks them.
        /// </summary>
        public String Peso { get; set; }
        public String Talla { get; set; }
        public String PC { get; set; }
        public String FC { get; set; }
        public String FR { get; set; }
        public String Temperatura { get; set; }
        /// <summary>
        /// Each body-region flag is a plain bool, so an unset region reads false and cannot be told
        /// apart from an explicit false.
        /// </summary>
        public Boolean Cabeza { get; set; }
        public Boolean CavOral { get; set; }
        public Boolean Torax { get; set; }
        public Boolean Extremidades { get; set; }
        public Boolean Ano { get; set; }
        public Boolean Osteomuscular { get; set; }
        public Boolean ExpNeurologica { get; set; }
        public Boolean Cuello { get; set; }
        public Boolean Abdomen { get; set; }
        public Boolean Genitales { get; set; }
        public Boolean Piel { get; set; }
        public Boolean DesPsicomotor { get; set; }
        public String Diagnostico { get; set; }
        public Boolean Apto { get; set; }
        public Boolean NuevoExamen { get; set; }
        public String NombreMedico { get; set; }
        public String Matricula { get; set; }
        /// <summary>
        /// These location codes have no s prefix, unlike the matching properties of the other types
        /// in this namespace. Mapping code must use these exact names.
        /// </summary>
        public String CveNumeroUnidad { get; set; }
        public String CveDelegacion { get; set; }
        public String CveEsquema { get; set; }
        public String CveLocalidad { get; set; }
        public DateTime? dFechaEmision { get; set; }
        public DateTime? dFechaProximaRevaloracion { get; set; }
        public String cMotivoEdicion { get; set; }
        public String sApgar5Minutos { get; set; }
        /// <summary>
        /// From here on the flags are nullable, so null separates an unanswered question from a
        /// false answer, unlike the earlier non-nullable flags.
        /// </summary>
        public Boolean? bRegurgitacionesOxigeno { get; set; }
        public Boolean? bAplicacionMedicamentos { get; set; }
        public Boolean? bEnfermedadCirculatorioCardiopatia { get; set; }
        public Boolean? bAlimentacionEnteral { get; set; }
        public Boolean? bReposoInmovilizacion { get; set; }
        public Boolean? bEnfermedadTransmisible { get; set; }
        public Boolean? bPadecimientoNoControlado { get; set; }
        public Boolean? bValoracionEspecialista { get; set; }
        public Boolean? bEstudiosLaboratorio { get; set; }
        public Boolean? bHeridaContinuidadTejido { get; set; }
        public Boolean? bCondicionesPermanentes { get; set; }
        public String sIndicacionesParaAtencion { get; set; }
        public Boolean? bValoracionOtraEspecialidad { get; set; }
        public String sEspecifiqueOtraEspecialidad { get; set; }
        /// <summary>
        /// The four disability-type flags below are independent of this one. No code here requires
        /// them to be null or false when it is false.
        /// </summary>
        public Boolean? bPresentaDiscapacidad { get; set; }
        public String sReuneCondicionesColumna { get; set; }
        public Boolean? bFisicaMotriz { get; set; }
        public Boolean? bIntelectual { get; set; }
        public Boolean? bSensorial { get; set; }
        public Boolean? bMentalPsicosocial { get; set; }
        public Boolean? bRequiereRehabilitacion { get; set; }
        public String sEspecifiqueRehabilitacion { get; set; }
        public String sMedicoCveDelegacion { get; set; }
        public String sMedicoCveUnidadMedica { get; set; }
        public String sMedicoCedulaProfesional { get; set; }
    }
}
