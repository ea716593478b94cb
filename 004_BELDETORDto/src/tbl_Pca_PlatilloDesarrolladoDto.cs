/*
 * Holds one developed-dish row: its own key, the catalog dish key, the diet regime key and a
 * deleted flag. It offers an empty constructor, a copy constructor, a full constructor, and a
 * ToString that appends the four values as a pipe-delimited line after the inherited text.
 */
using System;

namespace BELDETOR.Dto
{
    public class tbl_Pca_PlatilloDesarrolladoDto : AbstractDto
    {
        /// <summary>
        /// The backing fields have no initializers, so the empty constructor leaves every key at 0
        /// and bEliminado false.
        /// </summary>
        int iCvePlatilloDesarrollado_Aux;
        int iCveCatPlatillo_Aux;
        short iCveCatRegimenAlimenticio_Aux;        
        bool bEliminado_Aux;

        public int iCvePlatilloDesarrollado
        {
            get { return iCvePlatilloDesarrollado_Aux; }
            set { iCvePlatilloDesarrollado_Aux = value; }
        }

        public int iCveCatPlatillo
        {
            get { return iCveCatPlatillo_Aux; }
            set { iCveCatPlatillo_Aux = value; }
        }
        public short iCveCatRegimenAlimenticio
        {
            get { return iCveCatRegimenAlimenticio_Aux; }
            set { iCveCatRegimenAlimenticio_Aux = value; }
        }
        public bool bEliminado
        {
            get { return bEliminado_Aux; }
            set { bEliminado_Aux = value; }
        }

        public tbl_Pca_PlatilloDesarrolladoDto()
        {
        }

        /// <summary>
        /// Copies through the properties. All four members are value types, so the copy is fully
        /// independent. A null dto throws on the first read.
        /// </summary>
        public tbl_Pca_PlatilloDesarrolladoDto(tbl_Pca_PlatilloDesarrolladoDto dto)
        {
            this.iCvePlatilloDesarrollado = dto.iCvePlatilloDesarrollado;
            this.iCveCatPlatillo = dto.iCveCatPlatillo;
            this.iCveCatRegimenAlimenticio = dto.iCveCatRegimenAlimenticio;
            this.bEliminado = dto.bEliminado;
        }
        /// <summary>
        /// Constructor.
        /// </summary>
        public tbl_Pca_PlatilloDesarrolladoDto(
        int iCvePlatilloDesarrollado,
        int iCveCatPlatillo,
        short iCveCatRegimenAlimenticio,
        bool bEliminado)
        {
            this.iCvePlatilloDesarrollado = iCvePlatilloDesarrollado;
            this.iCveCatPlatillo = iCveCatPlatillo;
            this.iCveCatRegimenAlimenticio = iCveCatRegimenAlimenticio;
            this.bEliminado = bEliminado;
        }

        /// <summary>
        /// bool concatenates as "True" or "False". Keys 5, 12 and 2 with the flag cleared give the
        /// tail "5|12|2|False|".
        /// </summary>
        public override string ToString()
        {
            String Trama = "";
            Trama += base.ToString();
            Trama += iCvePlatilloDesarrollado + "|";
            Trama += iCveCatPlatillo + "|";
            Trama += iCveCatRegimenAlimenticio + "|";
            Trama += bEliminado + "|";
            return Trama;
        }
    }
}
