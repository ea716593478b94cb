/*
 * Pairs an integer key with a description in get/set properties, with empty, two-value and copying
 * constructors. ToString appends key|description| to the base class text.
 */
namespace BELDETOR.Dto
{
    public class ParametroVacunaDto : AbstractDto
    {

        int icveParametroVacuna = 0;
        string sdescripcion = "";

        public ParametroVacunaDto()
        {
        }
        public ParametroVacunaDto(int icveParametroVacuna, string sdescripcion)
        {
            this.icveParametroVacuna = icveParametroVacuna;
            this.sdescripcion = sdescripcion;
            
        }
        public ParametroVacunaDto(ParametroVacunaDto dto)
        {
            this.icveParametroVacuna = dto.icveParametroVacuna;
            this.sdescripcion = dto.sdescripcion;
            
        }
        public int iCveParametroVacuna { get { return icveParametroVacuna; } set { icveParametroVacuna = value; } }
        public string sDescripcion { get { return sdescripcion; } set { sdescripcion = value; } }

        public override string ToString()
        {
            string lineText = "";
            lineText += base.ToString();

                // An instance built with the empty constructor adds 0|| to the base text. Key 4
                // with description "X" adds 4|X|, and a null description adds only its pipe.
                lineText += icveParametroVacuna.ToString() + "|";
                lineText += sdescripcion + "|";
            
            return lineText;
        }
    }
}
