/*
 * Carries an insured person's data, extended with a child's names, key codes, status descriptions,
 * address pieces, employer registration and two nullable continuity reference numbers. The copy
 * constructor first lets base(dto) run. It then assigns both the added values and a long list of
 * inherited AseguradoDto properties from dto through this class's code. Every added property is a
 * plain get/set over its own field, with no checks.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class AseguradoExtendedDto : AseguradoDto
    {
        #region VariablesPrivadas
        /// <summary>
        /// String fields start as "" rather than null, so a new instance can be concatenated or
        /// compared without null checks until a caller assigns null.
        /// </summary>
        private string sapellidoPaternoNino = "";
        private string sapellidoMaternoNino = "";
        private string snombreNino = "";
        private string scveTurnoNino="";
        private string scurpNino="";
        private string scveNumeroSalaNino="";
        private string sdescEstatus = "";
        private string sdescEstatusSINDO = "";
        private string sdelegacionSINDO = "";
        private string sregistroPatronalSINDO = "";
        private Int16 sicveEstatusNino = 0;
        private string smesIngresoSalaNino = "";
        private string scveTurno = "";
        private string snombreAseguradoSINDO = "";
        /// <summary>
        /// Defaults to the clock time at construction rather than a blank date, so an instance that
        /// no caller set reports the moment it was created.
        /// </summary>
        private DateTime dultimoDiaServicio = DateTime.Now;
        private string smesIngreso = "";
        private string stipotutor = "";
        private string sdomicilio = "";
        private string sdescMunicipio = "";
        private string sdescEntidadFederativa = "";
        private string sninosDependientes = "";
        private string sregistroPatronal = "";
        private string smatricula = "";
        /// <summary>
        /// Nullable, so a caller can mark the reference as absent with null. A new instance starts
        /// at 0, which is distinct from null.
        /// </summary>
        private Int32? ianioReferenciaContinuidad = 0;
        private Int32? ifolioReferenciaContinuidad = 0;
        #endregion

        #region Constructores
        /// <summary>
        /// Leaves every added field at its initializer value: "" for the strings, 0 for the numbers
        /// and the construction time for dUltimoDiaServicio.
        /// </summary>
        public AseguradoExtendedDto()
            : base()
        {

        }

        /// <summary>
        /// base(dto) runs first, then the body assigns fields, so any value the base copy set is
        /// replaced by the same property read from dto.
        /// </summary>
        public AseguradoExtendedDto(AseguradoExtendedDto dto)
            : base(dto)
        {
            // Added values are copied by plain assignment. Strings are immutable, so a later
            // reassignment on one instance does not show on the other.
            this.sDescEstatus = dto.sDescEstatus;
            this.sDescEstatusSINDO = dto.sDescEstatusSINDO;
            this.sDelegacionSINDO = dto.sDelegacionSINDO;
            this.sRegistroPatronalSINDO = dto.sRegistroPatronalSINDO;
            this.sApellidoPaternoNino = dto.sApellidoPaternoNino;
            this.sApellidoMaternoNino = dto.sApellidoMaternoNino;
            this.sNombreNino = dto.sNombreNino;
            this.sCveTurnoNino = dto.sCveTurnoNino;
            this.sCurpNino = dto.sCurpNino;
            this.sCveNumeroSalaNino = dto.sCveNumeroSalaNino;
            this.sMesIngreso = dto.sMesIngreso;
            this.sNombreAseguradoSINDO = dto.sNombreAseguradoSINDO;
            this.dUltimoDiaServicio = dto.dUltimoDiaServicio;
            this.sDomicilio = dto.sDomicilio;
            this.sDescMunicipio = dto.sDescMunicipio;
            // These three go straight to the backing fields instead of the properties. Because the
            // properties hold no logic, the effect is the same.
            this.sdescEntidadFederativa = dto.sdescEntidadFederativa;
            this.sregistroPatronal = dto.sregistroPatronal;
            this.smatricula = dto.smatricula;
            this.sTipoTutor = dto.sTipoTutor;
            this.sNinosDependientes = dto.sNinosDependientes;
            // Nullable values copy as values, so null in dto stays null here and 0 stays 0.
            this.iAnioReferenciaContinuidad = dto.iAnioReferenciaContinuidad;
            this.iFolioReferenciaContinuidad = dto.iFolioReferenciaContinuidad;
            // From here the inherited AseguradoDto properties are set through their setters.
            // Whatever base(dto) copied, these end up holding the values that dto's getters
            // return.
            this.sApellidoPaterno = dto.sApellidoPaterno;

            this.sNSS= dto.sNSS;
            this.sApellidoMaterno= dto.sApellidoMaterno;
            this.sNombre= dto.sNombre;
            this.sCalle= dto.sCalle;
            this.sNumeroExterior= dto.sNumeroExterior;
            this.sNumeroInterior= dto.sNumeroInterior;
            this.sColonia= dto.sColonia;
            this.sCodigoPostal= dto.sCodigoPostal;
            this.sCURP= dto.sCURP;
            this.sTelefono= dto.sTelefono;
            this.sGenero= dto.sGenero;
            this.dFechaBajaSINDO= dto.dFechaBajaSINDO;
            this.bPuedeDarBaja= dto.bPuedeDarBaja;
            this.sAdscripcion= dto.sAdscripcion;
            this.sCorreoElectronico= dto.sCorreoElectronico;
            this.sCveEstadoCivil= dto.sCveEstadoCivil;
            this.sCveUnidadMedica= dto.sCveUnidadMedica;
            this.sCveParentesco= dto.sCveParentesco;
            this.sCveDelegacion= dto.sCveDelegacion;
            this.siCveEstatus= dto.siCveEstatus;
            this.siCveMovimiento= dto.siCveMovimiento;
            this.siCveMunicipio= dto.siCveMunicipio;
            this.siCveEntidadFederativa= dto.siCveEntidadFederativa;
            this.bVerificarDerecho= dto.bVerificarDerecho;
            this.bAdaptacion = dto.bAdaptacion;
            this.dFechaUltimaVerificacion = dto.dFechaUltimaVerificacion;
            this.iEstatusSINDO = dto.iEstatusSINDO;
            // btFoto is assigned, not cloned. If its type is a reference type, both instances
            // point to the same object.
            this.btFoto= dto.btFoto;
        }
        #endregion

        #region Accesadores
        /// <summary>
        /// Like every property below, this reads and writes one field directly with no validation,
        /// so a null assigned here is stored as null.
        /// </summary>
        public string sApellidoPaternoNino
        {
            get { return sapellidoPaternoNino; }
            set { sapellidoPaternoNino = value; }
        }

        public string sApellidoMaternoNino
        {
            get { return sapellidoMaternoNino; }
            set { sapellidoMaternoNino = value; }
        }

        public string sNombreNino
        {
            get { return snombreNino; }
            set { snombreNino = value; }
        }

        public string sCveTurnoNino
        {
            get { return scveTurnoNino; }
            set { scveTurnoNino = value; }
        }

        public string sCurpNino
        {
            get { return scurpNino; }
            set { scurpNino = value; }
        }

        public string sCveNumeroSalaNino
        {
            get { return scveNumeroSalaNino; }
            set { scveNumeroSalaNino = value; }
        }       

        public string sMesIngreso
        {
            get { return smesIngreso; }
            set { smesIngreso = value; }
        }
        public string sTipoTutor
        {
            get { return stipotutor; }
            set { stipotutor = value; }
        }
        public string sDescEstatus
        {
            get { return sdescEstatus; }
            set { sdescEstatus = value; }
        }

        public string sDescEstatusSINDO
        {
            get { return sdescEstatusSINDO; }
            set { sdescEstatusSINDO = value; }
        }
        public string sDelegacionSINDO
        {
            get { return sdelegacionSINDO; }
            set { sdelegacionSINDO = value; }
        }
        public string sRegistroPatronalSINDO
        {
            get { return sregistroPatronalSINDO; }
            set { sregistroPatronalSINDO = value; }
        }
        public string sNombreAseguradoSINDO
        {
            get { return snombreAseguradoSINDO; }
            set { snombreAseguradoSINDO = value; }
        }
        /// <summary>
        /// Returns the value last set, or the construction time if nothing was set.
        /// </summary>
        public DateTime dUltimoDiaServicio 
        {
            get { return dultimoDiaServicio; }
            set { dultimoDiaServicio = value; }
        }
        public string sDomicilio
        {
            get { return sdomicilio; }
            set { sdomicilio = value; }
        }
        public string sDescMunicipio
        {
            get { return sdescMunicipio; }
            set { sdescMunicipio = value; }
        }
        
        public string sDescEntidadFederativa
        {
            get { return sdescEntidadFederativa; }
            set { sdescEntidadFederativa = value; }
        }
        public string sNinosDependientes
        {
            get { return sninosDependientes; }
            set { sninosDependientes = value; }
        }

        public string sRegistroPatronal
        {
            get { return sregistroPatronal; }
            set { sregistroPatronal = value; }
        }
        public string sMatricula
        {
            get { return smatricula; }
            set { smatricula = value; }
        }
        /// <summary>
        /// Reading this gives null only after a caller sets null, because the field starts at 0.
        /// </summary>
        public Int32? iAnioReferenciaContinuidad
        {
            get { return ianioReferenciaContinuidad; }
            set { ianioReferenciaContinuidad = value; }
        }
        public Int32? iFolioReferenciaContinuidad
        {
            get { return ifolioReferenciaContinuidad; }
            set { ifolioReferenciaContinuidad = value; }
        }
        #endregion
    }
}
