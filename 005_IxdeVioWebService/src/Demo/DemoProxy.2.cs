/*
 * Holds an empty class whose constructor and progress handler do nothing.
 */
namespace IxdeVio.Web.Service.Demo
{
	public class DemoProxy
	{
		public DemoProxy()
		{
		}

		private void Instancia_AvanceProgreso(long progress, long total) { 

		}
	}
}
