/*
 * Holds one catalog record as a serializable set of values: an integer key, four code strings, six
 * descriptive strings and two flags, each behind a plain get/set property. Instances are built
 * empty, from all thirteen values, or by copying another instance. ToString writes the base text
 * followed by every value. No property checks or trims what it is given.
 */
using System;

namespace BELDETOR.Dto.BDSIAGSync
{
    /// <summary>
    /// Marks the type for runtime serialization, which writes the private fields below rather than
    /// the properties. Because base-class fields are part of the object graph, BaseDto must also be
    /// serializable for an instance to serialize.
    /// </summary>
    [Serializable] 
    public class Pca_CatProveedorDto : BaseDto
    {
        #region Atributos

        /// <summary>
        /// The numeric key stays 0 after the empty constructor, so a 0 cannot be told apart from a
        /// key that was never set.
        /// </summary>
        private int icvecatproveedor;
        private string scvenumerounidad;
        private string scvedelegacion;
        private string scveesquema;
        private string scvelocalidad;
        private string sempresa;
        private string srepresentante;
        private string sgiro;
        private string srfc;
        private string sdomicilio;
        private string scedempadronamiento;
        /// <summary>
        /// Both flags default to false and are stored as given; nothing in this class acts on them.
        /// </summary>
        private bool beliminado;
        private bool benviar;
        #endregion

        #region Propiedades

        public int iCveCatProveedor
        {
            get { return icvecatproveedor; }
            set { icvecatproveedor = value; }
        }

        public string sCveNumeroUnidad
        {
            get { return scvenumerounidad; }
            set { scvenumerounidad = value; }
        }

        public string sCveDelegacion
        {
            get { return scvedelegacion; }
            set { scvedelegacion = value; }
        }

        public string sCveEsquema
        {
            get { return scveesquema; }
            set { scveesquema = value; }
        }

        public string sCveLocalidad
        {
            get { return scvelocalidad; }
            set { scvelocalidad = value; }
        }

        public string sEmpresa
        {
            get { return sempresa; }
            set { sempresa = value; }
        }

        public string sRepresentante
        {
            get { return srepresentante; }
            set { srepresentante = value; }
        }

        public string sGiro
        {
            get { return sgiro; }
            set { sgiro = value; }
        }

        public string sRFC
        {
            get { return srfc; }
            set { srfc = value; }
        }

        public string sDomicilio
        {
            get { return sdomicilio; }
            set { sdomicilio = value; }
        }

        public string sCedEmpadronamiento
        {
            get { return scedempadronamiento; }
            set { scedempadronamiento = value; }
        }

        public bool bEliminado
        {
            get { return beliminado; }
            set { beliminado = value; }
        }

        public bool bEnviar
        {
            get { return benviar; }
            set { benviar = value; }
        }

        #endregion

        #region Constructores

        /// <summary>
        /// Leaves every string field null, not empty, with the key at 0 and both flags false.
        /// </summary>
        public Pca_CatProveedorDto()
            : base()
        {

        }

        /// <summary>
        /// Arguments are positional, so swapping two string arguments at a call site still compiles
        /// and stores each value in the wrong field.
        /// </summary>
        public Pca_CatProveedorDto(
            int CveCatProveedor,
			string CveNumeroUnidad,
			string CveDelegacion,
            string CveEsquema,
            string CveLocalidad,
            string Empresa,
            string Representante,
            string Giro,
            string RFC,
            string Domicilio,
            string CedEmpadronamiento,
            bool Eliminado,
            bool Enviar)
        {

        	this.iCveCatProveedor =	CveCatProveedor;
            this.sCveNumeroUnidad = CveNumeroUnidad;
            this.sCveDelegacion = CveDelegacion;
            this.sCveEsquema = CveEsquema;
            this.sCveLocalidad = CveLocalidad;
            this.sEmpresa = Empresa;
            this.sRepresentante = Representante;
            this.sGiro = Giro;
            this.sRFC = RFC;
            this.sDomicilio = Domicilio;
            this.sCedEmpadronamiento = CedEmpadronamiento;
            this.bEliminado = Eliminado;
            this.bEnviar = Enviar;
        }

        /// <summary>
        /// Strings are shared references, which is harmless because .NET strings are immutable. A
        /// null dto throws NullReferenceException on the first read. Base-class state is not taken
        /// from dto; only the implicit parameterless base constructor runs.
        /// </summary>
        public Pca_CatProveedorDto(Pca_CatProveedorDto dto)
        {
            this.iCveCatProveedor = dto.iCveCatProveedor;
            this.sCveNumeroUnidad = dto.sCveNumeroUnidad;
            this.sCveDelegacion = dto.sCveDelegacion;
            this.sCveEsquema = dto.sCveEsquema;
            this.sCveLocalidad = dto.sCveLocalidad;
            this.sEmpresa = dto.sEmpresa;
            this.sRepresentante = dto.sRepresentante;
            this.sGiro = dto.sGiro;
            this.sRFC = dto.sRFC;
            this.sDomicilio = dto.sDomicilio;
            this.sCedEmpadronamiento = dto.sCedEmpadronamiento;
            this.bEliminado = dto.bEliminado;
            this.bEnviar = dto.bEnviar;
        }

        #endregion
        #region Metodos

        /// <summary>
        /// Appends each value followed by a pipe, in declaration order, after the base text, and
        /// null strings add nothing. Example: key 7, all strings null and both flags false give the
        /// base text, then "7|", ten bare pipes, then "False|False|".
        /// </summary>
        public override string ToString()
        {
            String asResultado = "";
            asResultado += base.ToString();
            asResultado += iCveCatProveedor.ToString() + "|";
            asResultado += sCveNumeroUnidad + "|";
            asResultado += sCveDelegacion + "|";
            asResultado += sCveEsquema + "|";
            asResultado += sCveLocalidad + "|";
            asResultado += sEmpresa + "|";
            asResultado += sRepresentante + "|";
            asResultado += sGiro + "|";
            asResultado += sRFC + "|";
            asResultado += sDomicilio + "|";
            asResultado += sCedEmpadronamiento + "|";
            asResultado += bEliminado.ToString() + "|";
            asResultado += bEnviar.ToString() + "|";

            return asResultado;
        }

        #endregion
    }
}
