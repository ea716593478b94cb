/*
 * Response holding a single estado string, with no other state.
 */
namespace BELDETOR.Dto.FirmaElectronica
{
    public class ValidaCertificadoResponseDto
    {
        public ValidaCertificadoResponseDto() { }
        public string estado { get; set; }
    }
}
