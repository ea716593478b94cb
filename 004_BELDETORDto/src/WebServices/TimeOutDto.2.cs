/*
 * Holds a timeout key, a description and an integer timeout value, set either through the
 * properties or through one of three constructors.
 */
using System;

namespace BELDETOR.Dto.WebServices
{
    public class TimeOutDto : AbstractDto
    {
        #region Campos
        private Int16 sicveTimeOut=0;
        private String sdescripcionTimeOut="";
        /// <summary>
        /// Starts at 0, and any Int32 is accepted, negatives included.
        /// </summary>
        private Int32 itimeOut=0;

        #region Constructores
        public TimeOutDto()
            : base()
        {

        }
        /// <summary>
        /// Sets all three values at once.
        /// </summary>
        public TimeOutDto(Int16 cveTimeOut, String descripcion, Int32 timeOut)
            : base()
        {
            sicveTimeOut = cveTimeOut;
            sdescripcionTimeOut = descripcion;
            itimeOut = timeOut;
        }

        /// <summary>
        /// Fills only the key. For example, new TimeOutDto(3) gives key 3, description "" and
        /// timeout 0.
        /// </summary>
        public TimeOutDto(Int16 cveTimeOut)
            : base()
        {
            sicveTimeOut = cveTimeOut;
        }
        #endregion
        #endregion

        #region Accesadores
        public String sDescripcionTimeOut 
        {
            get {return sdescripcionTimeOut;}
            set {sdescripcionTimeOut = value;}
        }
        public Int16 siCveTimeOut
        {
            get {return sicveTimeOut;}
            set {sicveTimeOut = value;}
        }
        public Int32 iTimeOut
        {
            get {return itimeOut;}
            set {itimeOut = value;}
        }
        #endregion
    }
}
