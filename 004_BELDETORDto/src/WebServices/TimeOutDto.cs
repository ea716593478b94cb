/*
 * Holds one timeout setting: a short key, a description and an integer timeout value. It can be
 * filled through the full constructor, the key-only constructor or the properties.
 */
namespace BELDETOR.Dto.WebServices {
    public class TimeOutDto : AbstractDto {
        
        /// <summary>
        /// The defaults are 0, "" and 0, so the key-only constructor yields an entry with an empty
        /// description and a timeout of 0.
        /// </summary>
        private short sicveTimeOut = 0;

        private string sdescripcionTimeOut = "";

        private int itimeOut = 0;

        public TimeOutDto() {
        }
        
        public TimeOutDto(short cveTimeOut, string descripcion, int timeOut) {
            this.sicveTimeOut = cveTimeOut;
            this.sdescripcionTimeOut = descripcion;
            this.itimeOut = timeOut;
        }
        
        public TimeOutDto(short cveTimeOut) {
            this.sicveTimeOut = cveTimeOut;
        }
        
        public string sDescripcionTimeOut {
            get {
                return this.sdescripcionTimeOut;
            }
            set {
                this.sdescripcionTimeOut = value;
            }
        }
        
        /// <summary>
        /// The key is a short, so it holds only -32768 to 32767. An int outside that range must be
        /// cast explicitly, and an unchecked cast wraps around.
        /// </summary>
        public short siCveTimeOut {
            get {
                return this.sicveTimeOut;
            }
            set {
                this.sicveTimeOut = value;
            }
        }
        
        public int iTimeOut {
            get {
                return this.itimeOut;
            }
            set {
                this.itimeOut = value;
            }
        }
    }
}
