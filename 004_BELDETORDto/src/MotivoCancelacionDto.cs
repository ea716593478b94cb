/*
 * Describes one cancellation reason: a short numeric id, a name and an active flag, with a
 * pipe-delimited ToString placed after the base class's text.
 */
using System;

namespace BELDETOR.Dto
{
    public class MotivoCancelacionDto : AbstractDto
    {
        private Int16 iidMotivoCancelacion = 0;
        private String cnombre = "";
        /// <summary>
        /// New reasons start active; only the full constructor or the setter changes that.
        /// </summary>
        private Boolean bactivo = true;

        #region Constructores
        public MotivoCancelacionDto()
        {
        }

        public MotivoCancelacionDto(
            Int16 iidMotivoCancelacion,
            String cnombre,
            Boolean bactivo
        )
        {
            this.iidMotivoCancelacion = iidMotivoCancelacion;
            this.cnombre = cnombre;
            this.bactivo = bactivo;
        }

        public MotivoCancelacionDto(MotivoCancelacionDto dto)
        {
            this.iidMotivoCancelacion = dto.iidMotivoCancelacion;
            this.cnombre = dto.cnombre;
            this.bactivo = dto.bactivo;
        }
        #endregion

        #region Metodos
        public Int16 iIdMotivoCancelacion
        {
            get { return iidMotivoCancelacion; }
            set { iidMotivoCancelacion = value; }
        }

        public String cNombre
        {
            get { return cnombre; }
            set { cnombre = value; }
        }

        public Boolean bActivo
        {
            get { return bactivo; }
            set { bactivo = value; }
        }
        /// <summary>
        /// Each value is converted by concatenation. For example, id 4, a null name and bActivo
        /// true give the base text followed by '4||True|'.
        /// </summary>
        public override String ToString()
        {
            String salida = "";
            salida += base.ToString();
            salida += iIdMotivoCancelacion + "|";
            salida += cNombre + "|";
            salida += bActivo + "|";
            return salida;
        }
        #endregion
    }
}
