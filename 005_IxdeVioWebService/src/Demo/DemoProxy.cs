/*
 * Holds no state; it has only a parameterless constructor and a private progress handler with an
 * empty body.
 */
using System;

using BELDETOR.Framework.Util;
using BELDETOR.Framework.Process;

using System.Web.Services.Protocols;
using IxdeVio.Web.Service.Proxy;

namespace IxdeVio.Web.Service.Demo
{
    public class DemoProxy 
    {
        public DemoProxy() { }

        private void Instancia_AvanceProgreso(Int64 progress, Int64 total)
        { 
        }

    }


}
