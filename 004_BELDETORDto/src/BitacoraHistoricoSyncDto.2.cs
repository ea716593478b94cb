/*
 * Describes one entry of a sync history log with seven values: an entry id, the originating
 * transaction, a result code, a message, an instruction text, a timestamp and a server version.
 * Every field except the strings is non-nullable, so an unset number keeps its initial 0 and the
 * date can never be missing. The class only holds data: it is filled by the seven-argument
 * constructor, by copying another instance or through unchecked setters. ToString gives a
 * pipe-separated dump.
 */
using System;

namespace BELDETOR.Dto
{
    public class BitacoraHistoricoSyncDto :AbstractDto
    {
        /// <summary>
        /// Numbers start at 0 and strings start empty, so a default-constructed instance has no
        /// nulls until a setter stores one.
        /// </summary>
        private int iidbitacora = 0;
        private string stransaccionorigen = "";
        private int icveresultadotransaccion = 0;
        private string smensajetransaccion = "";
        private string sinstrucciontransaccion = "";
        /// <summary>
        /// Set to DateTime.Now for each instance, so two default-constructed objects normally carry
        /// different timestamps.
        /// </summary>
        private DateTime dfecha = DateTime.Now;
        private int iversionserver = 0;

        public BitacoraHistoricoSyncDto()
        {
        }
        /// <summary>
        /// Stores the arguments in the order given without checks. A null string argument stays
        /// null.
        /// </summary>
        public BitacoraHistoricoSyncDto(int iidbitacora, string stransaccionorigen, int icveresultadotransaccion, string smensajetransaccion, string sinstrucciontransaccion, DateTime dfecha, int iversionserver)
        {
            this.iidbitacora = iidbitacora;
            this.stransaccionorigen = stransaccionorigen;
            this.icveresultadotransaccion = icveresultadotransaccion;
            this.smensajetransaccion = smensajetransaccion;
            this.sinstrucciontransaccion = sinstrucciontransaccion;
            this.dfecha = dfecha;
            this.iversionserver = iversionserver;
        }
        /// <summary>
        /// Copies every field, sharing string references, which is harmless because strings are
        /// immutable. A null argument throws NullReferenceException.
        /// </summary>
        public BitacoraHistoricoSyncDto(BitacoraHistoricoSyncDto Dto)
        {
            this.iidbitacora = Dto.iidbitacora;
            this.stransaccionorigen = Dto.stransaccionorigen;
            this.icveresultadotransaccion = Dto.icveresultadotransaccion;
            this.smensajetransaccion = Dto.smensajetransaccion;
            this.sinstrucciontransaccion = Dto.sinstrucciontransaccion;
            this.dfecha = Dto.dfecha;
            this.iversionserver = Dto.iversionserver;
        }

        public int iIdBitacora
        {
            get
            {
                return iidbitacora;
            }
            set
            {
                iidbitacora = value;
            }
        }
        public string sTransaccionOrigen
        {
            get
            {
                return stransaccionorigen;
            }
            set
            {
                stransaccionorigen = value;
            }
        }
        public int iCveResultadoTransaccion
        {
            get
            {
                return icveresultadotransaccion;
            }
            set
            {
                icveresultadotransaccion = value;
            }
        }
        public string sMensajeTransaccion
        {
            get
            {
                return smensajetransaccion;
            }
            set
            {
                smensajetransaccion = value;
            }
        }
        public string sInstruccionTransaccion
        {
            get
            {
                return sinstrucciontransaccion;
            }
            set
            {
                sinstrucciontransaccion = value;
            }
        }
        public DateTime dFecha
        {
            get
            {
                return dfecha;
            }
            set
            {
                dfecha = value;
            }
        }
        public int iVersionServer
        {
            get
            {
                return iversionserver;
            }
            set
            {
                iversionserver = value;
            }
        }

        /// <summary>
        /// Starts with the base class text, then adds seven pipe-terminated values in field order.
        /// For example, an entry with id 5 and server version 2 starts its own part with "5|" and
        /// ends with "2|". The timestamp uses the current culture's DateTime format.
        /// </summary>
        public override string ToString()
        {
            string SharpToString = "";
            SharpToString += base.ToString();
            SharpToString += this.iIdBitacora.ToString() + "|";
            SharpToString += this.sTransaccionOrigen + "|";
            SharpToString += this.iCveResultadoTransaccion.ToString() + "|";
            SharpToString += this.sMensajeTransaccion + "|";
            SharpToString += this.sInstruccionTransaccion + "|";
            SharpToString += this.dFecha.ToString() + "|";
            SharpToString += this.iVersionServer.ToString() + "|";
            return SharpToString;
        }

    }
}
