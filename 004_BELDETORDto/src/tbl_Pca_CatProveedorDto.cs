namespace BELDETOR.Dto
{
    /// <summary>
    /// Clase base que contiene la informacion de la tabla: tbl_Pca_CatProveedor
    /// </summary>
    public class tbl_Pca_CatProveedorDto
    {
        #region atributos

        /// <summary>
        /// This key alone defines equality and the hash code; changing it after the object is
        /// placed in a hash set or dictionary makes it unfindable there.
        /// </summary>
        private int icveCatProveedor;
        /// <summary>propiedad de la clase</summary>
        public int iCveCatProveedor { get { return icveCatProveedor; } set { icveCatProveedor = value; } }


        private string cempresa;
        /// <summary>propiedad de la clase</summary>
        public string cEmpresa { get { return cempresa; } set { cempresa = value; } }


        private string crepresentante;
        /// <summary>propiedad de la clase</summary>
        public string cRepresentante { get { return crepresentante; } set { crepresentante = value; } }


        private string cgiro;
        /// <summary>propiedad de la clase</summary>
        public string cGiro { get { return cgiro; } set { cgiro = value; } }


        private string crfc;
        /// <summary>propiedad de la clase</summary>
        public string cRFC { get { return crfc; } set { crfc = value; } }


        private string cdomicilio;
        /// <summary>propiedad de la clase</summary>
        public string cDomicilio { get { return cdomicilio; } set { cdomicilio = value; } }


        private string ccedEmpadronamiento;
        /// <summary>propiedad de la clase</summary>
        public string cCedEmpadronamiento { get { return ccedEmpadronamiento; } set { ccedEmpadronamiento = value; } }


        private bool beliminado;
        /// <summary>propiedad de la clase</summary>
        public bool bEliminado { get { return beliminado; } set { beliminado = value; } }
        

        private bool benviar;
        /// <summary>propiedad de la clase</summary>
        public bool bEnviar { get { return benviar; } set { benviar = value; } }


        #endregion

        /// <summary>
        /// constructor por default de la clase
        /// </summary>
        public tbl_Pca_CatProveedorDto()
        {
        }

        public override string ToString()
        {
            string strWhere = "";
            // This is object.ToString, so the line opens with the runtime type's full name and no
            // '|' before the key.
            strWhere += base.ToString();
            strWhere += this.iCveCatProveedor + "|";
            strWhere += this.cEmpresa + "|";
            strWhere += this.cRepresentante + "|";
            strWhere += this.cGiro + "|";
            strWhere += this.cRFC + "|";
            strWhere += this.cDomicilio + "|";
            strWhere += this.cCedEmpadronamiento + "|";
            // Booleans render as True or False.
            strWhere += this.bEliminado + "|";
            strWhere += this.bEnviar + "|";
            return strWhere;
        }

        public override bool Equals(object obj)
        {
            // A null or any other type is unequal. A subclass instance with the same key is equal,
            // so two suppliers with key 5 but different names compare equal.
            if (!(obj is tbl_Pca_CatProveedorDto)) return false;

            return this.iCveCatProveedor == (obj as tbl_Pca_CatProveedorDto).iCveCatProveedor;
        }

        public override int GetHashCode()
        {
            return this.iCveCatProveedor;
        }
    }
}
