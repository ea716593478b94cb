/*
 * Holds one provider catalog row: an integer key, four location code strings, company,
 * representative, line of business, RFC, address and registration text, plus a boolean deletion
 * flag. It offers empty, positional and copy constructors. ToString writes all twelve values in
 * declaration order as pipe-terminated segments after the base class text.
 */
using System;
namespace BELDETOR.Dto.BDSIAGSync
{
    [Serializable()]
    public class Pca_CatProveedorDtoSync :  BaseDto
    {
        public Int32 iCveCatProveedor { get; set; }
        public String sCveNumeroUnidad { get; set; }
        public String sCveDelegacion { get; set; }
        public String sCveEsquema { get; set; }
        public String sCveLocalidad { get; set; }
        public String sEmpresa { get; set; }
        public String sRepresentante { get; set; }
        public String sGiro { get; set; }
        public String sRFC { get; set; }
        public String sDomicilio { get; set; }
        public String sCedEmpadronamiento { get; set; }
        /// <summary>
        /// Marks the row as deleted while it stays in the data. The flag defaults to false.
        /// </summary>
        public Boolean bEliminado { get; set; }
        
        public Pca_CatProveedorDtoSync()
        {}

        public Pca_CatProveedorDtoSync(
          Int32 CveCatProveedor,
          String CveNumeroUnidad,
          String CveDelegacion,
          String CveEsquema,
          String CveLocalidad,
          String Empresa,
          String Representante,
          String Giro,
          String RFC,
          String Domicilio,
          String CedEmpadronamiento,
          Boolean Eliminado)
        {

            // Parameters drop the property prefixes (CveCatProveedor for iCveCatProveedor), so
            // this. is optional in this constructor and using it on some lines but not others
            // changes nothing.
            this.iCveCatProveedor = CveCatProveedor;
            sCveNumeroUnidad = CveNumeroUnidad; 
            sCveDelegacion = CveDelegacion; 
            sCveEsquema = CveEsquema; 
            sCveLocalidad = CveLocalidad; 
            this.sEmpresa = Empresa;
            this.sRepresentante = Representante;
            this.sGiro = Giro;
            this.sRFC = RFC;
            this.sDomicilio = Domicilio;
            this.sCedEmpadronamiento = CedEmpadronamiento;
            this.bEliminado = Eliminado;
        }
        
        public Pca_CatProveedorDtoSync(Pca_CatProveedorDtoSync dto)
        {
            this.iCveCatProveedor = dto.iCveCatProveedor;
            sCveNumeroUnidad = dto.sCveNumeroUnidad; 
            sCveDelegacion = dto.sCveDelegacion; 
            sCveEsquema = dto.sCveEsquema; 
            sCveLocalidad = dto.sCveLocalidad; 
            this.sEmpresa = dto.sEmpresa;
            this.sRepresentante = dto.sRepresentante;
            this.sGiro = dto.sGiro;
            this.sRFC = dto.sRFC;
            this.sDomicilio = dto.sDomicilio;
            this.sCedEmpadronamiento = dto.sCedEmpadronamiento;
            this.bEliminado = dto.bEliminado;
        }
        
        public override String ToString()
        {
            String sClass = "";
            sClass += base.ToString();
            sClass += iCveCatProveedor.ToString() + "|";
            sClass += sCveNumeroUnidad + "|";
            sClass += sCveDelegacion + "|";
            sClass += sCveEsquema + "|";
            sClass += sCveLocalidad + "|";
            // Free-text values are appended unescaped. A pipe inside an address or company name
            // adds a segment and shifts every later field when the line is split.
            sClass += sEmpresa + "|";
            sClass += sRepresentante + "|";
            sClass += sGiro + "|";
            sClass += sRFC + "|";
            sClass += sDomicilio + "|";
            sClass += sCedEmpadronamiento + "|";
            sClass += bEliminado.ToString() + "|";
            return sClass;
        }
    }
    
    
}
