/*
 * Loads the data a unit needs at start-up in one fixed sequence and keeps each result in a field
 * that the caller reads through the Get methods after execution. PerformOperation first fetches
 * the unit's variables. Their delegation, locality, unit number and schema keys then drive the
 * delegation lookup, the locality lookup, the extended unit lookup and the permission check, and
 * the server's date-format language is read in between. The steps are nested ifs, so a false from
 * any step stops the later ones. Before PerformOperation runs, the getters return the fields'
 * initial empty values.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using System.Net.NetworkInformation;

namespace BELDETOR.Command.Inicio
{
    public class InicioCargaVariablesCmd : AbstractCmd
    {
        /// <summary>
        /// Query object from the constructor; DescripcionUnidad later overwrites its delegation and
        /// unit-number keys with the ones loaded by CargaVariablesUnidad.
        /// </summary>
        UnidadDto unidadDto = new UnidadDto();
        /// <summary>
        /// Scratch query objects that each lookup fills with keys from returnunidadDto just before
        /// its DAO call.
        /// </summary>
        LocalidadDto localidadDto = new LocalidadDto();
        DelegacionDto delegacionDto = new DelegacionDto();

        /// <summary>
        /// Result of GET_VARIABLES_INFO; every later step reads its keys, so CargaVariablesUnidad
        /// must run before any of them.
        /// </summary>
        UnidadDto returnunidadDto = new UnidadDto();
        LocalidadDto localidad = new LocalidadDto();
        List<DelegacionDto> listDelegacionDesc = new List<DelegacionDto>();
        UnidadExtendedDto resultUnidadDto = new UnidadExtendedDto();
        /// <summary>
        /// Stays empty until CargaFormatoFechaIdiomaServidor stores one of its two format patterns.
        /// </summary>
        string sformatoFechaIdiomaServidor = "";
        bool bsobreInscripcion = false;

        public InicioCargaVariablesCmd(UnidadDto dto)
        {
            this.unidadDto = dto;
            this.bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "InicioCargaVariablesCmd";
        }
        protected override string GetArgumentString()
        {
            return unidadDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false; //conexion manejada a nivel local  
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool x = false;

            // Each helper shown returns true, so the chain reaches x = true unless a DAO call
            // throws.
            if (CargaVariablesUnidad())
            {
                if (NombreDelegacion())
                {
                    if (DescripcionLocalidad())
                    {
                        if (DescripcionUnidad()) {
                            if (CargaFormatoFechaIdiomaServidor())
                            {
                                if (CargaSobreInscripcion())
                                {
                                    x = true;
                                }
                            }
                        
                        }
                    }
                    
                }
            }

            return x;
        }

        private bool CargaVariablesUnidad()
        {
            bool x = true;
            UnidadDao unidadDao=new UnidadDao(this.sqlConnection,this.sqlTransaction);
            returnunidadDto = unidadDao.GET_VARIABLES_INFO(unidadDto);
 
            return x;
        }

        private bool CargaFormatoFechaIdiomaServidor()
        {
            bool x = true;
            string resultado = "";
            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
            resultado = unidadDao.GET_FORMATO_FECHA_IDIOMA_SERVIDOR();
            // String.Equals is ordinal and case-sensitive, so only the exact value us_english
            // gives month-first; any other non-null result gives day-first, and a null result
            // would throw NullReferenceException.
            if (resultado.Equals("us_english"))
            {
                sformatoFechaIdiomaServidor = "MM/dd/yyyy";
            }
            else
            {
                sformatoFechaIdiomaServidor = "dd/MM/yyyy";
            }
            return x;
        }

        private bool DescripcionLocalidad()
        {
            bool x = false;
            LocalidadDao localidadDao = new LocalidadDao(this.sqlConnection, this.sqlTransaction);
            localidadDto.sCveDelegacion = returnunidadDto.sCveDelegacion;
            localidadDto.sCveLocalidad = returnunidadDto.sCveLocalidad;
            localidad = localidadDao.GET_LOCALIDAD(localidadDto);
            x = true;

            return x;
        }

        private bool NombreDelegacion()
        {
            bool x = false;
            DelegacionDao delegacionDao = new DelegacionDao(this.sqlConnection, this.sqlTransaction);
            delegacionDto.sCveDelegacion = returnunidadDto.sCveDelegacion;
            listDelegacionDesc = delegacionDao.SEARCH_DELEGACION_POR_CVE(delegacionDto);
            x = true;

            return x;
        }

        private bool DescripcionUnidad()
        {
            bool x = false;
            UnidadDao unidadDao = new UnidadDao(this.sqlConnection, this.sqlTransaction);
            // Reuses the constructor's unidadDto as the query, replacing its two keys with those
            // from returnunidadDto.
            unidadDto.sCveDelegacion = returnunidadDto.sCveDelegacion;
            unidadDto.sCveNumeroUnidad = returnunidadDto.sCveNumeroUnidad;
            resultUnidadDto = unidadDao.GET_DATOS_UNIDAD(unidadDto);
            x = true;

            return x;
        }

        private bool CargaSobreInscripcion()
        {
            bool x = false;
            PermisoUnidadesDao p=new PermisoUnidadesDao(this.sqlConnection, this.sqlTransaction);
            EncriptaConfig ec = new EncriptaConfig();
            // Keys are joined with no separator, in the order unit number, delegation, locality,
            // schema; for example 01, 02, 03 and A give 010203A, which is passed through
            // ec.Encriptar before the permission lookup.
            string condicionSql = returnunidadDto.sCveNumeroUnidad + returnunidadDto.sCveDelegacion + returnunidadDto.sCveLocalidad + returnunidadDto.sCveEsquema;
            string condicEncrip = ec.Encriptar(condicionSql);
            bsobreInscripcion = p.GetPermisoUnidad(condicEncrip);
            x = true;

            return x;
        }

        /// <summary>
        /// Each getter returns the field as last set by PerformOperation, or its initial empty
        /// object, empty string or false if the command has not run.
        /// </summary>
        public UnidadDto GetCargaVariablesUnidad()
        {
            return returnunidadDto;
        }

        public LocalidadDto GetDescripcionLocalidad()
        {
            return localidad;
        }

        public List<DelegacionDto> GetNombreDelegacion()
        {
            return listDelegacionDesc;
        }

        public UnidadExtendedDto GetDescripcionUnidad()
        {
            return resultUnidadDto;
        }

        public string GetFormatoFechaIdiomaServidor()
        {
            return sformatoFechaIdiomaServidor;
        }

        public bool GetSobreInscripcion()
        {
            return bsobreInscripcion;
        }


    }
}
