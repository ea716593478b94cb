/*
 * Holds a supplier record: numeric key, company, representative, line of business, tax id,
 * address, registration text and two flags. It also carries a list of related purchase-order
 * details. Equality and hash code depend on the key alone, and ToString writes every scalar field
 * pipe-delimited.
 */
using System.Collections.Generic;

namespace BELDETOR.Dto
{
    public class Pca_CatProveedorDto
    {
        #region "Atributos Generados"

        public int iCveCatProveedor { get; set; }
        public string cEmpresa { get; set; }
        public string cRepresentante { get; set; }
        public string cGiro { get; set; }
        public string cRFC { get; set; }
        public string cDomicilio { get; set; }
        public string cCedEmpadronamiento { get; set; }
        public bool bEliminado { get; set; }
        public bool bEnviar { get; set; }

        /// <summary>
        /// Stays null until assigned, since the constructor is empty.
        /// </summary>
        public List<Pca_OrdenCompra_DetalleDto> Lista_Pca_OrdenCompra_DetalleDto { get; set; }
        #endregion "Atributos Generados"

        #region "Constructores"

        public Pca_CatProveedorDto()
        {

        }

        #endregion "Constructores"

        /// <summary>
        /// This class has no AbstractDto base, so base.ToString() here is object's. It returns the
        /// type's full name, and the key follows it directly.
        /// </summary>
        public override string ToString()
        {
            string resul = "";
            resul += base.ToString();
            resul += this.iCveCatProveedor.ToString() + "|";
            resul += this.cEmpresa + "|";
            resul += this.cRepresentante + "|";
            resul += this.cGiro + "|";
            resul += this.cRFC + "|";
            resul += this.cDomicilio + "|";
            resul += this.cCedEmpadronamiento + "|";
            resul += this.bEliminado.ToString() + "|";
            resul += this.bEnviar.ToString() + "|";
            return resul;
        }

        /// <summary>
        /// Two suppliers are equal when their iCveCatProveedor values match; names and flags are
        /// ignored. For example, key 7 with "ACME" equals key 7 with "" . The as cast gives null
        /// for null or any other type, which returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            Pca_CatProveedorDto v = obj as Pca_CatProveedorDto;
            if (v == null) return false;
            return (this.iCveCatProveedor == v.iCveCatProveedor);
        }

        /// <summary>
        /// Returns the key itself, so equal keys give equal hash codes, as Equals requires.
        /// Changing the key of an instance held in a HashSet or dictionary makes it unfindable.
        /// </summary>
        public override int GetHashCode()
        {
            return this.iCveCatProveedor;
        }
    }

}
