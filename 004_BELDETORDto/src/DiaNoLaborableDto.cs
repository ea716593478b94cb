/*
 * Describes a non-working day with an integer key, a description, a scheduled date, a removal date
 * and an active flag. Constructors build it empty, from values through the properties, or as a
 * copy of another instance. ToString appends the five values, each pipe-terminated, after the base
 * class's text.
 */
using System;


namespace BELDETOR.Dto
{
    public class DiaNoLaborableDto : AbstractDto
    {
        #region CampoDB
            private int icveDiaNoLaborable = 0;
            private String sdescripcion = "";
            /// <summary>
            /// Both dates default to the moment the object is built and the flag defaults to false,
            /// so an unset date reads as today rather than as a blank.
            /// </summary>
            private DateTime dfechaProgramada = DateTime.Now ;
            private DateTime dfechaEliminacion = DateTime.Now;
            private bool bactivo = false;
        #endregion

        #region Constructores

        public DiaNoLaborableDto()
            : base()
        {
        }

        public DiaNoLaborableDto(int  icveDiaNoLaborable,String sdescripcion, DateTime dfechaProgramada, DateTime dfechaEliminacion, bool bactivo)
        {
            this.iCveDiaNoLaborable = icveDiaNoLaborable;
            this.sDescripcion = sdescripcion;
            this.dFechaProgramada = dfechaProgramada;
            this.dFechaEliminacion = dfechaEliminacion;
            this.bActivo = bactivo;
        }

        /// <summary>
        /// Every copied value is a value type or an immutable string, so the copy shares nothing
        /// mutable with the source.
        /// </summary>
        public DiaNoLaborableDto(DiaNoLaborableDto dto)
        {
            iCveDiaNoLaborable = dto.iCveDiaNoLaborable;
            sDescripcion = dto.sDescripcion;
            dFechaProgramada = dto.dFechaProgramada;
            dFechaEliminacion = dto.dFechaEliminacion;
            bActivo = dto.bActivo;
        }
        #endregion

        #region Encapsulamiento
        public int iCveDiaNoLaborable
        {
            get { return icveDiaNoLaborable; }
            set { icveDiaNoLaborable = value; }
        }

        public String sDescripcion
        {
            get { return sdescripcion; }
            set { sdescripcion = value; }
        }

        public DateTime dFechaProgramada
        {
            get { return dfechaProgramada; }
            set { dfechaProgramada = value; }
        }

        public DateTime dFechaEliminacion
        {
            get { return dfechaEliminacion; }
            set { dfechaEliminacion = value; }
        }

        public bool bActivo
        {
            get { return bactivo; }
            set { bactivo = value; }
        }
        #endregion

        override public String ToString()
        {
            String sSalida = String.Empty;
            sSalida += base.ToString();
            sSalida = sSalida + iCveDiaNoLaborable.ToString() + "|";
            sSalida = sSalida + sDescripcion + "|";
            // ToShortDateString drops the time part and formats with the current culture. The same
            // date can therefore print in day/month or month/day order depending on the machine.
            sSalida = sSalida + dFechaProgramada.ToShortDateString()+ "|";
            sSalida = sSalida + dFechaEliminacion.ToShortDateString() + "|";
            // bool.ToString writes "True" or "False", capitalised.
            sSalida = sSalida + bActivo.ToString() + "|";
            return sSalida;
        }

    }
}
