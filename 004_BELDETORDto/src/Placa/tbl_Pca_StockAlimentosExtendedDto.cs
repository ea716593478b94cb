/*
 * Holds five string values, _cIngrediente, _cRegimen, _cCantidadNecesaria, _cExistencia and
 * _cCantidadFaltante, exposed through properties whose names drop the _c prefix. The quantities
 * are kept as text, so nothing here parses them or derives _cCantidadFaltante from the other two;
 * callers supply already formatted strings. ToString lists the five in field order.
 */
using System;

namespace BELDETOR.Dto.Placa
{
    public class tbl_Pca_StockAlimentosExtendedDto : AbstractDto
    {
        #region Fields
        /// <summary>
        /// With these empty-string defaults, a parameterless instance prints "|||||" after the base
        /// text.
        /// </summary>
        String _cIngrediente = "";
        String _cRegimen = "";
        String _cCantidadNecesaria = "";
        String _cExistencia = "";
        String _cCantidadFaltante = "";
        #endregion

        public tbl_Pca_StockAlimentosExtendedDto() { }

        /// <summary>
        /// The parameters share the fields' names, so the this. qualifier is what routes each value
        /// to its field; without it, each parameter would be assigned to itself.
        /// </summary>
        public tbl_Pca_StockAlimentosExtendedDto(String _cIngrediente, String _cRegimen, String _cCantidadNecesaria, String _cExistencia, String _cCantidadFaltante)
        {
            this._cIngrediente = _cIngrediente;
            this._cRegimen = _cRegimen;
            this._cCantidadNecesaria = _cCantidadNecesaria;
            this._cExistencia = _cExistencia;
            this._cCantidadFaltante = _cCantidadFaltante;
        }

        /// <summary>
        /// A null dto throws NullReferenceException on the first read.
        /// </summary>
        public tbl_Pca_StockAlimentosExtendedDto(tbl_Pca_StockAlimentosExtendedDto dto)
        {
            this._cIngrediente = dto._cIngrediente;
            this._cRegimen = dto._cRegimen;
            this._cCantidadNecesaria = dto._cCantidadNecesaria;
            this._cExistencia = dto._cExistencia;
            this._cCantidadFaltante = dto._cCantidadFaltante;
        }

        #region Properties
        public String Ingrediente
        {
            get
            {
                return this._cIngrediente;
            }
            set
            {
                this._cIngrediente = value;
            }
        }

        /// <summary>
        /// The property name Régimen carries an accented letter, while its field is _cRegimen; code
        /// or data binding that looks the property up by name must use the accented spelling.
        /// </summary>
        public String Régimen
        {
            get
            {
                return this._cRegimen;
            }
            set
            {
                this._cRegimen = value;
            }
        }

        public String CantidadNecesaria
        {
            get
            {
                return this._cCantidadNecesaria;
            }
            set
            {
                this._cCantidadNecesaria = value;
            }
        }

        public String Existencia
        {
            get
            {
                return this._cExistencia;
            }
            set
            {
                this._cExistencia = value;
            }
        }

        public String CantidadFaltante
        {
            get
            {
                return this._cCantidadFaltante;
            }
            set
            {
                this._cCantidadFaltante = value;
            }
        }
        #endregion

        /// <summary>
        /// Values are written as they are, so a value that contains "|" adds an extra segment when
        /// the output is split on pipes.
        /// </summary>
        public override String ToString()
        {
            String str = "";
            str += base.ToString();
            str += this._cIngrediente + "|";
            str += this._cRegimen + "|";
            str += this._cCantidadNecesaria + "|";
            str += this._cExistencia + "|";
            str += this._cCantidadFaltante + "|";

            return str;
        }
    }
}
