namespace IxdeVio.Web.Service.Proxy.CambioTipoTutor
{
    /// <summary>
    /// Guardian types of the tutor catalogue (iIdCatTipoTutor): 1 insured worker, 2 scholarship holder.
    /// </summary>
    public enum CATTIPOTUTOR
    {
        ASEGURADO = 1,
        BECARIOIMSS = 2
    }

    /// <summary>
    /// Guardian type given to a scholarship holder (iIdCatTipoTutor 2).
    /// </summary>
    public enum Tutor
    {
        TipoTutorDRARONO = 2
    }
}
