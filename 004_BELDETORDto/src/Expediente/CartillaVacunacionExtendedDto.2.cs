/*
 * Extends the vaccination card record with descriptions, unit, delegation and locality keys, month
 * and year, a list and a text of omitted vaccines, the person's name, birth and enrollment dates,
 * grid position values, a rescheduled flag and a disease text. The copy constructor passes the
 * source to the base copy constructor, then copies the fields added here. ToString appends those
 * fields after the base text. StartNullDto clears this class's reference and nullable members
 * first, and then calls the base version.
 */
using System;
using System.Collections;

namespace BELDETOR.Dto.Expediente
{
	public class CartillaVacunacionExtendedDto : CartillaVacunacionDto
	{
        private String  sdescripcion = "";
        private String  sdescDosis="";
        private String  sicono = "";

  /// <summary>
  /// The vaccine type, month and year are int? but start at 0, not null. Only StartNullDto or an
  /// explicit assignment makes them null.
  /// </summary>
  private int?    icveTipoVacuna = 0;
  private String  scveNumeroUnidad = "";
  private String  scveDelegacion = "";
  private int?    imes = 0;
  private int?    ianio = 0;
  /// <summary>
  /// The omitted-vaccine list is created for each instance, so two instances made with the
  /// parameterless constructor do not share a list.
  /// </summary>
  private ArrayList alvacunasOmitidas = new ArrayList();
  private String  svacunasOmitidas = "";
  private String  snombrecompleto = "";
  /// <summary>
  /// Birth and enrollment dates default to the creation time, not to DateTime.MinValue.
  /// </summary>
  private DateTime    dfechanacimiento = DateTime.Now;
  private DateTime    dfechainscripcion = DateTime.Now;
  private String  sdescvacuna = "";
  private int     ifila = 0;
  private int     icolumna = 0;
  private int     icvereporteexcel = 0;
  private string  stipopersona = "";
  private string  scveLocalidad = "";
  private String  sdescsala = "";
  private bool breprogramada = false;
  private string senfermedad = "";

  public CartillaVacunacionExtendedDto()
	    {}
	
	    /// <summary>
	    /// Hands dto to the base copy constructor first, then copies each of the 22 fields declared
	    /// here. A field added to this class must be added below as well.
	    /// </summary>
	    public CartillaVacunacionExtendedDto(CartillaVacunacionExtendedDto dto) : base(dto)
      {
            this.sdescripcion = dto.sdescripcion;
            this.sDescDosis = dto.sDescDosis;
            this.sicono = dto.sicono;
            // This copies the list reference, so the copy and the source share one ArrayList, and
            // adding or removing items through either one shows in both.
            this.alvacunasOmitidas = dto.alvacunasOmitidas;
            this.scveNumeroUnidad = dto.scveNumeroUnidad;
            this.scveDelegacion = dto.scveDelegacion;
            this.imes = dto.imes;
            this.ianio = dto.ianio;
            this.icveTipoVacuna = dto.icveTipoVacuna;
            this.svacunasOmitidas = dto.svacunasOmitidas;
            this.snombrecompleto = dto.snombrecompleto;
            this.dfechanacimiento = dto.dfechanacimiento;
            this.dfechainscripcion = dto.dfechainscripcion;
            this.sdescvacuna = dto.sdescvacuna;
            this.ifila = dto.ifila;
            this.icolumna = dto.icolumna;
            this.icvereporteexcel = dto.icvereporteexcel;
            this.stipopersona = dto.stipopersona;
            this.scveLocalidad = dto.scveLocalidad;
            this.sdescsala = dto.sdescsala;
            this.breprogramada = dto.breprogramada;
            this.senfermedad = dto.senfermedad;
	    }

    public String sDescripcion
    {
        get { return sdescripcion; }
        set { this.sdescripcion = value; }
    }

    public String sDescDosis
    {
        get { return sdescDosis; }
        set { this.sdescDosis = value; }
    }

    public String sIcono
    {
        get { return sicono; }
        set { this.sicono = value; }
    }

    public int? iCveTipoVacuna
    {
        get { return icveTipoVacuna; }
        set { this.icveTipoVacuna = value; }
    }
    public String sCveNumeroUnidad
    {
        get { return scveNumeroUnidad; }
        set { this.scveNumeroUnidad = value; }
    }
    public String sCveDelegacion
    {
        get { return scveDelegacion; }
        set { this.scveDelegacion = value; }
    }
    public int? iMes
    {
        get { return imes; }
        set { this.imes = value; }
    }
    public int? iAnio
    {
        get { return ianio; }
        set { this.ianio = value; }
    }
    public ArrayList alVacunasOmitidas
    {
        get { return alvacunasOmitidas; }
        set { this.alvacunasOmitidas = value; }
    }
    public String sVacunasOmitidas
    {
        get { return svacunasOmitidas; }
        set { this.svacunasOmitidas = value; }
    }
    public String sNombreCompleto
    {
        get { return snombrecompleto; }
        set { this.snombrecompleto = value; }
    }
    public DateTime dFechaNacimiento
    {
        get { return dfechanacimiento; }
        set { this.dfechanacimiento = value; }
    }
    public DateTime dFechaInscripcion
    {
        get { return dfechainscripcion; }
        set { this.dfechainscripcion = value; }
    }
    public String sDescVacuna
    {
        get { return sdescvacuna; }
        set { this.sdescvacuna = value; }
    }
    public int iFila
    {
        get { return ifila; }
        set { this.ifila = value; }
    }
    public int iColumna
    {
        get { return icolumna; }
        set { this.icolumna = value; }
    }
    public int iCveReporteExcel
    {
        get { return icvereporteexcel; }
        set { this.icvereporteexcel = value; }
    }
    public String sTipoPersona
    {
        get { return stipopersona; }
        set { this.stipopersona = value; }
    }
    public String sCveLocalidad
    {
        get { return scveLocalidad; }
        set { this.scveLocalidad = value; }
    }
    public String sDescSala
    {
        get { return sdescsala; }
        set { this.sdescsala = value; }
    }
    public bool bReprogramada
    {
        get { return breprogramada; }
        set { this.breprogramada = value; }
    }
    public string sEnfermedad
    {
        get { return senfermedad; }
        set { this.senfermedad = value; }
    }

    /// <summary>
    /// A null int? prints as an empty field, because Nullable ToString returns an empty string. The
    /// list prints its type name, since ArrayList keeps Object.ToString, or nothing when null. The
    /// flag prints True or False, and both dates print only the date part in the current culture.
    /// </summary>
    public override string ToString()
		    {
			    String sSalida = "";
          sSalida = sSalida + base.ToString();
          sSalida = sSalida + this.sDescripcion + "|";
          sSalida = sSalida + this.sDescDosis + "|";
          sSalida = sSalida + this.sIcono + "|";
            sSalida = sSalida + this.iCveTipoVacuna.ToString() + "|";
            sSalida = sSalida + this.sCveNumeroUnidad + "|";
            sSalida = sSalida + this.sCveDelegacion + "|";
            sSalida = sSalida + this.iMes.ToString() + "|";
            sSalida = sSalida + this.iAnio.ToString() + "|";
            sSalida = sSalida + this.alVacunasOmitidas?.ToString() + "|";
            sSalida = sSalida + this.sVacunasOmitidas + "|";
            sSalida = sSalida + this.sNombreCompleto + "|";
            sSalida = sSalida + this.dFechaNacimiento.ToShortDateString() + "|";
            sSalida = sSalida + this.dFechaInscripcion.ToShortDateString() + "|";
            sSalida = sSalida + this.sDescVacuna + "|";
            sSalida = sSalida + this.iFila.ToString() + "|";
            sSalida = sSalida + this.iColumna.ToString() + "|";
            sSalida = sSalida + this.iCveReporteExcel.ToString() + "|";
            sSalida = sSalida + this.sTipoPersona + "|";
            sSalida = sSalida + this.sCveLocalidad + "|";
            sSalida = sSalida + this.sDescSala + "|";
            sSalida = sSalida + this.bReprogramada + "|";
            sSalida = sSalida + this.sEnfermedad + "|";
			    return sSalida;
		    }

    /// <summary>
    /// Sets 16 reference or nullable members to null, then calls base.StartNullDto. The two dates,
    /// iFila, iColumna, iCveReporteExcel and bReprogramada are non-nullable and keep their values.
    /// This class's part of ToString still runs afterwards, because null strings and null ints
    /// become empty fields and the list is read with ?.
    /// </summary>
    public override void StartNullDto()
    {
        this.sDescripcion   = null;
        this.sDescDosis     = null;
        this.sIcono         = null;
        this.iCveTipoVacuna = null;
        this.sCveNumeroUnidad = null;
        this.sCveDelegacion =null;
        this.iMes           = null;
        this.iAnio          = null;
        this.alVacunasOmitidas = null;
        this.sVacunasOmitidas = null;
        this.sNombreCompleto = null;
        this.sDescVacuna = null;
        this.sTipoPersona = null;
        this.sCveLocalidad =null;
        this.sDescSala = null;
        this.sEnfermedad = null;
        base.StartNullDto();
    }

    }
}
