/*
 * Request carrying an application, a user identifier and certificate text as plain settable
 * properties.
 */
namespace BELDETOR.Dto.FirmaElectronica
{
    public class ValidaCertificadoRequestDto
    {
        public ValidaCertificadoRequestDto() { }

        public string aplicacion { get; set; }
        public string idUsuario { get; set; }
        public string certificado { get; set; }
    }
}
