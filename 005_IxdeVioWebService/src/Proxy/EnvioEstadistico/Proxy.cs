/*
 * Declares a callback reporting send progress as done amount and total.
 */
using System.Web.Services;
using System.Xml.Serialization;
using System.Web.Services.Protocols;
using System.Web;
namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico {
	public delegate void ProgressEnvio(long progress, long total);
}
