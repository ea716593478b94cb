/*
 * Gathers the context for a unit in one pass: its stored variables, the delegation name, the
 * locality, the unit details, the server's date format and the over-enrollment permission.
 * PerformOperation chains six private steps so that each runs only when the previous one returned
 * true. The first step fills returnunidadDto, and every later step except the date-format one
 * reads its keys from it, so CargaVariablesUnidad must stay first. Results sit in fields and are
 * read back through the Get methods once the command has run.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework;
using BELDETOR.Framework.Database;
using BELDETOR.Framework.Excepciones;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inicio
{
    public class InicioCargaVariablesCmd : AbstractCmd
    {
        /// <summary>
        /// Input keys; DescripcionUnidad later overwrites its delegation and unit numbers with
        /// those loaded into returnunidadDto.
        /// </summary>
        UnidadDto unidadDto = new UnidadDto();
        LocalidadDto localidadDto = new LocalidadDto();
        DelegacionDto delegacionDto = new DelegacionDto();
        UnidadDto returnunidadDto = new UnidadDto();
        LocalidadDto localidad = new LocalidadDto();
        List<DelegacionDto> listDelegacionDesc = new List<DelegacionDto>();
        UnidadExtendedDto resultUnidadDto = new UnidadExtendedDto();
        /// <summary>
        /// Stays empty until CargaFormatoFechaIdiomaServidor runs, and also when an earlier step
        /// stops the chain.
        /// </summary>
        String sformatoFechaIdiomaServidor = "";
        /// <summary>
        /// Defaults to false, which is also what GetSobreInscripcion reports when the chain stops
        /// before CargaSobreInscripcion.
        /// </summary>
        Boolean bsobreInscripcion = false;

        public InicioCargaVariablesCmd(UnidadDto dto)
        {
            this.unidadDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InicioCargaVariablesCmd";
        }

        protected override String GetArgumentString()
        {
            return this.unidadDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
     
            Boolean result = false;

            // Each helper returns true once its DAO call returns, so the nested checks stop the
            // chain only through an exception; a helper that returned false would leave the later
            // fields at their initial values.
            if (CargaVariablesUnidad())
            {
                if (NombreDelegacion()){
                    if (DescripcionLocalidad()){
                        if (DescripcionUnidad()){
                            if (CargaFormatoFechaIdiomaServidor()){
                                if(CargaSobreInscripcion()){
                                    result = true;
                                }
                            }
                        }
                    }
                }
            }

            return result;
        }

        private Boolean CargaVariablesUnidad()
        {
            Boolean result = true;

            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);

            returnunidadDto = unidadDao.GET_VARIABLES_INFO(unidadDto);

            return result;
        }

        private Boolean CargaFormatoFechaIdiomaServidor()
        {
            Boolean result = true;
            String sidiomaServidor = "";

            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);

            sidiomaServidor = unidadDao.GET_FORMATO_FECHA_IDIOMA_SERVIDOR();
            // Only the exact, case-sensitive name "us_english" selects month-first: "us_english"
            // gives "MM/dd/yyyy", while any other name gives "dd/MM/yyyy".
            if (sidiomaServidor.Equals("us_english"))
            {
                this.sformatoFechaIdiomaServidor = "MM/dd/yyyy";
            }
            else
            {
                this.sformatoFechaIdiomaServidor = "dd/MM/yyyy";
            }

            return result;
        }

        private Boolean DescripcionLocalidad()
        {
            Boolean result = false;

            LocalidadDao localidadDao = new LocalidadDao(sqlConnection, sqlTransaction);
            // Keys come from the unit loaded in CargaVariablesUnidad, not from the constructor's
            // dto.
            localidadDto.sCveDelegacion = returnunidadDto.sCveDelegacion;
            localidadDto.sCveLocalidad = returnunidadDto.sCveLocalidad;
            localidad = localidadDao.GET_LOCALIDAD(localidadDto);

            result = true;

            return result;
        }

        private Boolean NombreDelegacion()
        {
            Boolean result=false;

            DelegacionDao delegacionDao = new DelegacionDao(sqlConnection, sqlTransaction);
            delegacionDto.sCveDelegacion = returnunidadDto.sCveDelegacion;
            listDelegacionDesc = delegacionDao.SEARCH_DELEGACION_POR_CVE(delegacionDto);

            result = true;
            
            return result;
        }

        private Boolean DescripcionUnidad()
        {
            Boolean result=false;

            UnidadDao unidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            unidadDto.sCveDelegacion = returnunidadDto.sCveDelegacion;
            unidadDto.sCveNumeroUnidad = returnunidadDto.sCveNumeroUnidad;
            resultUnidadDto = unidadDao.GET_DATOS_UNIDAD(unidadDto);

            result = true;
            
            return result;
        }

        private Boolean CargaSobreInscripcion()
        {
            Boolean result = false;

            PermisoUnidadesDao permisoUnidadesDao = new PermisoUnidadesDao(sqlConnection, sqlTransaction);
            EncriptaConfig encriptaConfig = new EncriptaConfig();

            // The four keys are joined with no separator: unit "U1", delegation "D2", locality
            // "L3" and scheme "E4" give "U1D2L3E4". The encrypted form of that string is what
            // GetPermisoUnidad receives, so changing the order of the parts changes the code
            // looked up.
            String codEncript = returnunidadDto.sCveNumeroUnidad + returnunidadDto.sCveDelegacion + returnunidadDto.sCveLocalidad + returnunidadDto.sCveEsquema;

            String codigo = encriptaConfig.Encriptar(codEncript);

            bsobreInscripcion = permisoUnidadesDao.GetPermisoUnidad(codigo);

            result = true;

            return result;
        }

        public UnidadDto GetCargaVariablesUnidad()
        {
            return this.returnunidadDto;
        }

        public LocalidadDto GetDescripcionLocalidad()
        {
            return this.localidad;
        }

        public List<DelegacionDto> GetNombreDelegacion()
        {
            return this.listDelegacionDesc;
        }

        public UnidadExtendedDto GetDescripcionUnidad()
        {
            return this.resultUnidadDto;
        }

        public String GetFormatoFechaIdiomaServidor()
        {
            return this.sformatoFechaIdiomaServidor;
        }

        public Boolean GetSobreInscripcion()
        {
            return this.bsobreInscripcion;
        }
    }
}
