/*
 * Loads a solicitud by its folio group and then the child it names, and for one particular status
 * works out which sala the child should be offered. PerformOperation calls private lookups in a
 * fixed order. BuscarFolioSolicitud fills the solicitud list, and BuscarNinoByCurp uses the first
 * solicitud's CURP. The sala lookups reuse both the CURP stored in ninoDto and the loaded child's
 * dates. Results stay in fields and are read afterwards through the GetResult methods and
 * ActivaSalaInicial.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudCmd : AbstractCmd
    {
        SolicitudExtendedDto solicitudExtendedDto;
        List<SolicitudExtendedDto> listSolicitudExtendedDto;
        NinoDto resultNinoDto;
        /// <summary>
        /// Starts as an empty object, so GetResultSalaNino returns this empty DTO rather than null
        /// when the month-of-registration lookup never runs.
        /// </summary>
        SalaNinoDto resultSalaNinoDto = new SalaNinoDto();
        List<SalaNinoExtendedDto> listPrimerSalaNinoInscritoExtendedDto;
        SalaNinoExtendedDto resultSalaNinoExtendedDto;
        NumeroSalaDto resultNumeroSalaDto;

        /// <summary>
        /// Shared between lookups: BuscarNinoByCurp stores the CURP here and
        /// BuscarSalaNinoByCurpMesIngreso reads it back, so the second must run after the first.
        /// </summary>
        NinoDto ninoDto = new NinoDto();
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        SalaNinoExtendedDto salaNinoExtendedDto = new SalaNinoExtendedDto();
        NumeroSalaDto numeroSalaDto = new NumeroSalaDto(); 

        /// <summary>
        /// Becomes true only when a computed sala lower than the first registered one is found and
        /// named; exposed through ActivaSalaInicial.
        /// </summary>
        bool avtivarSalaInicial = false;

        public InscripcionBuscarSolicitudCmd(SolicitudExtendedDto dto)
        {
            solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionBuscarSolicitudCmd";
        }

        protected override String GetArgumentString()
        {
            return solicitudExtendedDto.ToString();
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

            bool bResult = false;

            if (BuscarFolioSolicitud())
            {
                if (BuscarNinoByCurp())
                {
                    bResult = true;

                    System.DateTime fechaDefault = System.DateTime.MinValue;

                    // A registration date equal to DateTime.MinValue skips both sala lookups, and
                    // the command still reports success because the child was found.
                    if (resultNinoDto.dFechaInscripcion != fechaDefault)
                    {

                        //Buscar_SALA_NINO_BY_CURP_MESING
                        BuscarSalaNinoByCurpMesIngreso();

                        // For this status the outcome depends on finding a first registered sala;
                        // for any other status it stays true once the child is found.
                        if(solicitudExtendedDto.iCveEstatus == Convert.ToInt16(Framework.Util.Constants.EEstatus.VigenciaConDeficienciasDocumentalConGuarderia))
                        {
                            bResult = BuscarPrimerSalaNinoInscrito();

                        }




                    }
                }
                else
                {
                    return bResult;
                }
            }
            else
            {
                // An empty folio search is the only failure that records a validation error; a
                // missing child returns false without one.
                AddValidationError("Folio Inválido");
                return bResult;
            }        


            return bResult;
        }

        private bool BuscarFolioSolicitud()
        {
            bool bResult = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_BY_GROUP(solicitudExtendedDto);

            if(listSolicitudExtendedDto.Count > 0)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool BuscarNinoByCurp()
        {
            bool bResult = false;
            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            // Only the first matching solicitud's CURP is used; the list is non-empty here because
            // this runs only after BuscarFolioSolicitud succeeded.
            ninoDto.sCURPNino = listSolicitudExtendedDto[0].sCURPNino;

            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNinoDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }


            return bResult;
        }

        private bool BuscarSalaNinoByCurpMesIngreso() 
        {
            bool bResult = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            salaNinoDto.sCURPNino = ninoDto.sCURPNino;
            // Builds the month key as the four-digit year followed by the zero-padded month, so a
            // July registration gives the year followed by 07.
            salaNinoDto.sMesIngreso = resultNinoDto.dFechaInscripcion.Value.Year.ToString() + resultNinoDto.dFechaInscripcion.Value.Month.ToString("00");

            resultSalaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

            if (resultSalaNinoDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }

            return bResult;
        }

        private bool BuscarPrimerSalaNinoInscrito()
        {
            bool bResult = false;
            // This local shadows the salaNinoDto field, so the month key set earlier is not sent
            // with this query.
            SalaNinoDto salaNinoDto = new SalaNinoDto();
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            salaNinoDto.sCURPNino = resultNinoDto.sCURPNino;

            listPrimerSalaNinoInscritoExtendedDto = salaNinoDao.SEARCH_PRIMER_SALA_NINO_INSCRITO(salaNinoDto);

            if (listPrimerSalaNinoInscritoExtendedDto.Count > 0) 
            {

                salaNinoExtendedDto.sCveDelegacion = solicitudExtendedDto.sCveDelegacion;
                salaNinoExtendedDto.sCveNumeroUnidad = solicitudExtendedDto.sNumeroUnidad;
                // DateDiff gives the days from registration to birth, which is negative when birth
                // came first. Subtracting one more day and adding the result to today gives a date
                // whose age now equals the age at registration plus one day. Example: a child born
                // 400 days before registration gives -401, so the date is today minus 401 days.
                salaNinoExtendedDto.dFechaNacimiento = System.DateTime.Now.AddDays((DateAndTime.DateDiff(DateInterval.Day, resultNinoDto.dFechaInscripcion.Value.Date, resultNinoDto.dFechaNacimiento.Value.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) - 1));
                // The solicitud status doubles as the calculation mode. Modes 1 and 3 use the
                // plain calculation, mode 2 uses the solicitud variant that also needs the CURP,
                // and any other value leaves resultSalaNinoExtendedDto unset.
                salaNinoExtendedDto.iParametroCalculaSala = (int)solicitudExtendedDto.iCveEstatus.Value;            

                if (salaNinoExtendedDto.iParametroCalculaSala  == 1 || salaNinoExtendedDto.iParametroCalculaSala == 3)
                {
                    resultSalaNinoExtendedDto = salaNinoDao.GET_CALCULA_SALA_NINO(salaNinoExtendedDto);
                }
                else if (salaNinoExtendedDto.iParametroCalculaSala == 2)
                {
                    salaNinoExtendedDto.sCURPNino = resultNinoDto.sCURPNino;
                    resultSalaNinoExtendedDto = salaNinoDao.GET_CALCULA_SALA_NINO_SOLICITUD(salaNinoExtendedDto);
                }

                if (resultSalaNinoExtendedDto != null) 
                {
                    // Sala keys are compared as 64-bit numbers, so a non-numeric key makes
                    // Convert.ToInt64 throw. Only when the first registered sala is greater than
                    // the computed one is the computed sala's name fetched and appended to the
                    // list as an extra entry.
                    if (Convert.ToInt64(listPrimerSalaNinoInscritoExtendedDto[0].sCveNumeroSala) > Convert.ToInt64(resultSalaNinoExtendedDto.sCveNumeroSala)) 
                    {
                        NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
                        numeroSalaDto.sCveNumeroSala = resultSalaNinoExtendedDto.sCveNumeroSala;

                        resultNumeroSalaDto = numeroSalaDao.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);

                        if(resultNumeroSalaDto != null)
                        {
                            SalaNinoExtendedDto sal = new SalaNinoExtendedDto();
                            sal.sCveNumeroSala = resultNumeroSalaDto.sCveNumeroSala;
                            sal.sDescripcion = resultNumeroSalaDto.sDescripcion;
                            listPrimerSalaNinoInscritoExtendedDto.Add(sal);
                            avtivarSalaInicial = true;
                        }
                        else
                        {

                        }                        

                    }
                    else{ 
                    
                    }
                }
                else 
                { 
                
                }

                // Success here means only that a first registered sala exists; the calculation or
                // the name lookup may still have found nothing.
                bResult = true;
            }
            else 
            {
                bResult = false;
            }

            return bResult;



        }

        public List<SolicitudExtendedDto> GetResultSolicitud() 
        {
            return listSolicitudExtendedDto;        
        }

        public NinoDto GetResultNino() 
        {
            return resultNinoDto;        
        }

        public SalaNinoDto GetResultSalaNino() 
        {
            return resultSalaNinoDto;        
        }

        /// <summary>
        /// Holds the first registered sala entries. When ActivaSalaInicial is true, it also holds
        /// one appended entry with the computed sala's key and description.
        /// </summary>
        public List<SalaNinoExtendedDto> GetResultPrimerSalaNinoIncrito() 
        {
            return listPrimerSalaNinoInscritoExtendedDto;        
        }

        public bool ActivaSalaInicial() 
        {
            return avtivarSalaInicial;        
        }


    }
}
