/*
 * Holds one ration summary row: a key; unit, delegation, scheme and locality codes; a creation
 * date; an optional start/end range; and planned and automatic flags. It has only plain properties
 * and a default constructor. Unlike most DTOs here, it has no copy constructor and no ToString
 * override.
 */
using System;

namespace BELDETOR.Dto
{

    public class tbl_Pca_ConcentradoRacionesDto : AbstractDto
    {
        #region Propiedades

        private int _iCveConcentradoRaciones;
        public int iCveConcentradoRaciones
        {
            get { return _iCveConcentradoRaciones; }
            set { _iCveConcentradoRaciones = value; }
        }

        /// <summary>
        /// The code strings have no initializer, so they start null rather than empty.
        /// </summary>
        private string _CveNumeroUnidad;
        public string CveNumeroUnidad
        {
            get { return _CveNumeroUnidad; }
            set { _CveNumeroUnidad = value; }
        }

        private string _CveDelegacion;
        public string CveDelegacion
        {
            get { return _CveDelegacion; }
            set { _CveDelegacion = value; }
        }

        private string _CveEsquema;
        public string CveEsquema
        {
            get { return _CveEsquema; }
            set { _CveEsquema = value; }
        }

        private string _CveLocalidad;
        public string CveLocalidad
        {
            get { return _CveLocalidad; }
            set { _CveLocalidad = value; }
        }

        /// <summary>
        /// This date is not nullable and has no initializer, so an unset creation date is
        /// DateTime.MinValue, while the start and end dates start null.
        /// </summary>
        private DateTime _dFechaCreacion;
        public DateTime dFechaCreacion
        {
            get { return _dFechaCreacion; }
            set { _dFechaCreacion = value; }
        }

        private DateTime? _dFechaInicio;
        public DateTime? dFechaInicio
        {
            get { return _dFechaInicio; }
            set { _dFechaInicio = value; }
        }

        private DateTime? _dFechaFin;
        public DateTime? dFechaFin
        {
            get { return _dFechaFin; }
            set { _dFechaFin = value; }
        }

        /// <summary>
        /// Both flags start false.
        /// </summary>
        private bool _bPlaneado;
        public bool bPlaneado
        {
            get { return _bPlaneado; }
            set { _bPlaneado = value; }
        }

        private bool _bAutomatico;
        public bool bAutomatico
        {
            get { return _bAutomatico; }
            set { _bAutomatico = value; }
        }

        #endregion


        /// <summary>
        /// With no other constructor, each property must be assigned by hand to fill or copy an
        /// instance.
        /// </summary>
        public tbl_Pca_ConcentradoRacionesDto()
        {
        } 
    }
}
