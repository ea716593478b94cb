/*
 * Extends the request DTO by attaching child, insured-person, employer and unit DTOs, plus city
 * and state strings, a child's age, a room name and number, and two auxiliary keys. The nested
 * DTOs are created along with the object. Every property stores and returns references without
 * copying them.
 */
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Dto.WebServices
{
    public class EnvioExamenMedicoSolicitudMailDto : SolicitudExtendedDto
    {
        #region Variables Privadas
        /// <summary>
        /// Each nested object is built eagerly, so Nino, Asegurado, Empresa and UnidadDto are
        /// non-null on a new instance, though a setter given null stores null.
        /// </summary>
        private NinoDto nino = new NinoDto();
        private AseguradoDto asegurado = new AseguradoDto();
        private EmpresaAseguradoDto empresa = new EmpresaAseguradoDto();
        private UnidadDto unidadDto = new UnidadDto();

        private string sciudadEmpresa = "";
        private string sentidadFederativaEmpresa = "";
        private string sentidadFederativaAsegurado = "";
        private string sciudadAsegurado = "";
        private string sedadNino = "";
        private string snombreSala = "";
        private string snumeroeroSala = "";
        private string scveparentescoaux="";
        private string scveunidadmedicaaux = "";
        #endregion

        #region Constructor
        /// <summary>
        /// Field initializers run before the base constructor call, so the nested DTOs exist even
        /// while the base constructor runs.
        /// </summary>
        public EnvioExamenMedicoSolicitudMailDto()
            : base()
        {

        }

        /// <summary>
        /// Field initializers and the implicit parameterless base constructor still run, so the
        /// result has fresh nested DTOs and "" strings.
        /// </summary>
        public EnvioExamenMedicoSolicitudMailDto(EnvioExamenMedicoSolicitudMailDto dto)
        {
        }
        #endregion

        #region Accesadores
        /// <summary>
        /// The getter hands out the held instance itself, so changes made through it are seen by
        /// this DTO and by anyone else holding that reference.
        /// </summary>
        public NinoDto Nino
        {
            get { return nino; }
            set { nino = value; }
        }
        public AseguradoDto Asegurado
        {
            get { return asegurado; }
            set { asegurado = value; }
        }
        public EmpresaAseguradoDto Empresa
        {
            get { return empresa; }
            set { empresa = value; }
        }

        public string sCiudadAsegurado
        {
            get { return sciudadAsegurado; }
            set { sciudadAsegurado = value; }
        }
        public string sEntidadFederativaAsegurado
        {
            get { return sentidadFederativaAsegurado; }
            set { sentidadFederativaAsegurado = value; }
        }
        public string sCiudadEmpresa
        {
            get { return sciudadEmpresa; }
            set { sciudadEmpresa = value; }
        }
        public string sEntidadFederativaEmpresa
        {
            get { return sentidadFederativaEmpresa; }
            set { sentidadFederativaEmpresa = value; }
        }
        public string sEdadNino
        {
            get { return sedadNino; }
            set { sedadNino = value; }
        }
        public string sNombreSala
        {
            get { return snombreSala; }
            set { snombreSala = value; }
        }
        public string sNumeroSala
        {
            get { return snumeroeroSala; }
            set { snumeroeroSala = value; }
        }
        public string sCveParentescoAux
        {
            get { return scveparentescoaux; }
            set { scveparentescoaux = value; }
        }
        public string sCveUnidadMedicaAux
        {
            get { return scveunidadmedicaaux; }
            set { scveunidadmedicaaux = value; }
        }
        /// <summary>
        /// The property has the same name as its type UnidadDto, so inside this class a bare
        /// UnidadDto can mean either one, and C# resolves which from the context.
        /// </summary>
        public UnidadDto UnidadDto
        {
            get { return unidadDto; }
            set { unidadDto = value; }
        }
        #endregion
    }
}
