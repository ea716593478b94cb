/*
 * Request carrying an application, a user identifier, CMS text and a salida string array, all as
 * plain settable properties.
 */
namespace BELDETOR.Dto.FirmaElectronica
{
    public class ValidaCMSRequestDto
    {
        public ValidaCMSRequestDto() { }

        public string aplicacion { get; set; }
        public string idUsuario { get; set; }
        public string cms { get; set; }
        public string[] salida { get; set; }
    }
}
