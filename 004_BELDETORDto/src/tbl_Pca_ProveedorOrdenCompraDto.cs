/*
 * Extends tbl_Pca_OrdenCompraDto with two numeric keys and six string values, cEmpresa through
 * cCedEmpadronamiento. The full and copy constructors fill the five inherited order values and the
 * eight new ones. ToString appends all of them after the base text, each followed by "|".
 */
using System;

namespace BELDETOR.Dto
{
/// <summary>
/// Every constructor runs the base parameterless constructor first, so the full and copy
/// constructors then overwrite whatever order values the base set.
/// </summary>
public class tbl_Pca_ProveedorOrdenCompraDto:tbl_Pca_OrdenCompraDto
{
	/// <summary>
	/// When nothing assigns them, both keys stay 0 and all six strings stay null.
	/// </summary>
	private long icveproveedorordencompra;
	private int icvecatgrupoalimenticio;	
    private string cempresa;
	private string crepresentante;
    private string cgiro;
	private string crfc;
	private string cdomicilio;
	private string ccedempadronamiento;			

    public long iCveProveedorOrdenCompra
    {     
        get{ return icveproveedorordencompra;} 
        set{ icveproveedorordencompra= value;}        
    }
	
    public int iCveCatGrupoAlimenticio
    {     
        get{ return icvecatgrupoalimenticio;} 
        set{ icvecatgrupoalimenticio= value;}        
    }
    public string cEmpresa
    {     
        get{ return cempresa;} 
        set{ cempresa= value;}        
    }
	public string cRepresentante
    {     
        get{ return crepresentante;} 
        set{ crepresentante= value;}        
    }
	public string cGiro
    {     
        get{ return cgiro;} 
        set{ cgiro= value;}        
    }

	public string cRFC
    {     
        get{ return crfc;} 
        set{ crfc= value;}        
    }

	public string cDomicilio
    {     
        get{ return cdomicilio;}
        set{ cdomicilio= value;}        
    }
	
	public string cCedEmpadronamiento
	{
	    get{ return ccedempadronamiento;}
        set{ ccedempadronamiento= value;}        
	}

	
	/// <summary>
	/// Leaves the eight new fields at 0 or null and keeps whatever the base constructor set for the
	/// order values.
	/// </summary>
	public tbl_Pca_ProveedorOrdenCompraDto()
	{
		
	}

	/// <summary>
	/// Copies every value one at a time; strings are shared but immutable, so the two objects stay
	/// independent. A null dto throws NullReferenceException.
	/// </summary>
	public tbl_Pca_ProveedorOrdenCompraDto(tbl_Pca_ProveedorOrdenCompraDto dto)
	{
		this.iCveOrdenCompra=dto.iCveOrdenCompra;
		this.dFechaElaboracion=dto.dFechaElaboracion;
		this.dFechaSurtido=dto.dFechaSurtido;
		this.iCveOpcionSurtido=dto.iCveOpcionSurtido;
		this.bOrdenCerrada=dto.bOrdenCerrada;
		this.iCveProveedorOrdenCompra=dto.iCveProveedorOrdenCompra;
		this.iCveCatGrupoAlimenticio=dto.iCveCatGrupoAlimenticio;
		this.cEmpresa=dto.cEmpresa;
       	this.cRepresentante=dto.cRepresentante;
		this.cGiro=dto.cGiro;
		this.cRFC=dto.cRFC;
		this.cDomicilio=dto.cDomicilio;
		this.cCedEmpadronamiento=dto.cCedEmpadronamiento;

	}

	/// <summary>
	/// The parameters follow the same order in which ToString writes the values: the five order
	/// values first, then the eight added here.
	/// </summary>
	public tbl_Pca_ProveedorOrdenCompraDto(Int64 iCveOrdenCompra
           ,DateTime dFechaElaboracion
           ,DateTime dFechaSurtido
           ,int iCveOpcionSurtido
           ,bool bOrdenCerrada
           ,Int64 iCveProveedorOrdenCompra	
           ,int iCveCatGrupoAlimenticio
		   ,String cEmpresa
		   ,String cRepresentante
		   ,String cGiro
		   ,String cRFC
		   ,String cDomicilio
		   ,String cCedEmpadronamiento
		   
		   )
	{
		
 		this.iCveOrdenCompra=iCveOrdenCompra;
		this.dFechaElaboracion=dFechaElaboracion;
		this.dFechaSurtido=dFechaSurtido;
		this.iCveOpcionSurtido=iCveOpcionSurtido;
		this.bOrdenCerrada=bOrdenCerrada;
		this.iCveProveedorOrdenCompra=iCveProveedorOrdenCompra;
		this.iCveCatGrupoAlimenticio=iCveCatGrupoAlimenticio;
		this.cEmpresa=cEmpresa;
		this.cRepresentante=cRepresentante;
		this.cGiro=cGiro;
		this.cRFC=cRFC;
		this.cDomicilio=cDomicilio;
		this.cCedEmpadronamiento=cCedEmpadronamiento;


	}

/// <summary>
/// A null string concatenates as empty text, so an unset cRFC leaves "||" in the output.
/// bOrdenCerrada prints "True" or "False", and both dates follow the current culture.
/// </summary>
public override string ToString()
{
        var mensaje = "";
        mensaje = mensaje + base.ToString();
        mensaje = mensaje + iCveOrdenCompra+"|";
        mensaje = mensaje + dFechaElaboracion+"|";
		mensaje = mensaje + dFechaSurtido+"|";
		mensaje = mensaje + iCveOpcionSurtido+"|";
		mensaje = mensaje + bOrdenCerrada+"|";					
		mensaje = mensaje + iCveProveedorOrdenCompra+"|";
		mensaje = mensaje + iCveCatGrupoAlimenticio+"|";
		mensaje = mensaje + cEmpresa+"|";
		mensaje = mensaje + cRepresentante+"|";
		mensaje = mensaje + cGiro+"|";
		mensaje = mensaje + cRFC+"|";
		mensaje = mensaje + cDomicilio+"|";
		mensaje = mensaje + cCedEmpadronamiento+"|";
		return mensaje;
}


    
}
}
