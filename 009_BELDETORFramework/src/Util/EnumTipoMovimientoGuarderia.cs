namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// Kind of movement of a day-care unit, sent as the mail type of
    /// EnviaCorreoSolicitudTramiteInscripcionCmd. The other mail types the forms send are 8, 10
    /// and 11; a definitive suspension takes the free value between them.
    /// </summary>
    public enum EnumTipoMovimientoGuarderia
    {
        SUSPENSIONDEFINITIVA = 9
    }
}
