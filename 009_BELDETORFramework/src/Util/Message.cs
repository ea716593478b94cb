/*
 * Looks up a message's description by its 1-based number in a shared list that must be filled
 * before the first call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dto;

namespace BELDETOR.Framework.Util
{
    public static class Message
    {
        public static List<MensajeDto> go_listMensajes;

       public static String GetMessage(Int32 pi_Mensaje)
       {
           MensajeDto lo_Mensaje = new MensajeDto();
           lo_Mensaje.iMensajeId = pi_Mensaje;
           // Message 1 is element 0; a number outside the list throws.
           lo_Mensaje = go_listMensajes.ElementAt(pi_Mensaje - 1);
           return lo_Mensaje.cDescripcion;

       }
       
    }
}
