/*
 * Carries three strings for a certificate validation request, and unlike the other records here it
 * does not derive from AbstractDto.
 */
namespace BELDETOR.Dto.FirmaElectronica
{
    public  class ValidaCertificadoRequestDto
    {
        public ValidaCertificadoRequestDto()
        {
        }

        /// <summary>
        /// The backing fields have no initializers, so all three properties return null until they
        /// are assigned.
        /// </summary>
        private string _aplicacion;

        public string aplicacion
        {
            get { return _aplicacion; }
            set { _aplicacion = value; }
        }

        private string _idUsuario;

        public string idUsuario
        {
            get { return _idUsuario; }
            set { _idUsuario = value; }
        }

        private string _certificado;

        public string certificado
        {
            get { return _certificado; }
            set { _certificado = value; }
        }

    }
}
