/*
 * Saves a block of staff attendance indicators in one transaction, after checking only the first
 * record in the list. That first record must belong to staff found by CURP. It must not be dated
 * after the current time, and must not fall after a registered baja. A weekend date also needs at
 * least 3 entries and exits already stored that day, or the caller's weekend flag. Only then is
 * each record inserted. A stop for confirmation is reported through GetNecesitaConfirm rather than
 * as a validation error.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{    
    public class PersonalAgregarIndicadorBloqueCmd : AbstractCmd
    {
        /// <summary>
        /// All records to insert; only element 0 goes through the date, baja and weekend checks.
        /// </summary>
        private List <IndicadorPersonalExtendedDto> listIndicadorPersonalDto;
        /// <summary>
        /// Starts as element 0 and is the record the checks read; the insert loop reassigns it, so
        /// after a run it holds the last record processed.
        /// </summary>
        private IndicadorPersonalExtendedDto indicadorDto=null;
        /// <summary>
        /// Caller's approval that a weekend date may be saved even with fewer than 3 entries and
        /// exits that day.
        /// </summary>
        private bool indicadorFinSemana = false;

        /// <summary>
        /// Set only by the weekend check; it stays false on every other failure.
        /// </summary>
        private bool necesitaConfirmar = false;
       
        public PersonalAgregarIndicadorBloqueCmd(List<IndicadorPersonalExtendedDto> lisDto, bool indicador)
        {
            listIndicadorPersonalDto = lisDto;
            indicadorFinSemana = indicador;
            // An empty list leaves indicadorDto null.
            if (lisDto.Count>0){
                indicadorDto = lisDto[0];
            }            
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalGuardarIndicadorBloqueCmd";
        }

        protected override string GetArgumentString()
        {
            return indicadorDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool result = true;
            
            // With an empty list nothing is checked or inserted, and the result stays true.
            if (listIndicadorPersonalDto.Count>0)
            {
                #region VALIDAR FECHA Y PERSONAL DE BAJA
                /*=============VALIDACION DE FECHA Y PERSONAL DE BAJA==========*/
                PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
                PersonalExtendedDto personalDto = new PersonalExtendedDto();
                personalDto.sCurp = indicadorDto.sCurp;
                // The lookup result replaces personalDto; null means no staff has that CURP.
                personalDto = personalDao.GET_PERSONAL_CURP(personalDto);

                if (personalDto != null)//se comprueba que el personal exista
                {
                    DateTime fechaHoy = new DateTime();
                    fechaHoy = System.DateTime.Now;
                    // The checks below run one after another with no early exit, so a future date
                    // and a baja can each add their own error in the same run.
                    if (indicadorDto.dFecha > fechaHoy)//valida si la fecha es superior a la actual
                    {
                        AddValidationError("No se puede registrar una asistencia con una fecha superior a la de hoy.");
                        result = false;
                    }

                    // For example, a baja dated the 10th rejects an indicator dated the 12th,
                    // while one dated the 9th passes.
                    if (personalDto.siEstatus == 0 && indicadorDto.dFecha > personalDto.dFechaBaja)//EL PERSONAL TIENE UNA BAJA REGISTRADA EN UNA FECHA ANTERIOR A LA ASISTENCIA
                    { //0 = baja por fecha
                        AddValidationError("No se puede registrar el indicador debido a que el personal tiene una baja registrada en una fecha anterior."); //LITERAL
                        result = false;
                    }
                }
                else
                {
                    AddValidationError("Error al registrar el indicador. Intente de nuevo.");//LITERAL                    
                    result = false;
                }
              /*==============FIN DE VALIDACIONES DE FECHA Y PERSONAL DE BAJA ===========*/
                #endregion VALIDAR FECHA Y PERSONAL DE BAJA
                #region VALIDAR SI ES DIA LABORABLE
                if (result == true)
                {

                    // Reached only when all earlier checks passed; weekday dates go straight to
                    // the inserts.
                    if (Convert.ToBoolean(indicadorDto.dFecha.Value.DayOfWeek == DayOfWeek.Saturday ||
                          indicadorDto.dFecha.Value.DayOfWeek == DayOfWeek.Sunday))  //Si su fecha es Sabado o Domingo   
                    {
                        IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
                        IndicadorPersonalDto indicadorPersonalDto = new IndicadorPersonalDto();
                        long iCont = 0;
                      
                        // Only the date part of the attendance date is kept, at midnight. The
                        // count therefore uses the attendance date.
                        indicadorPersonalDto.dFecha = indicadorDto.dFecha.Value.Date;
                        iCont = indicadorPersonalDao.GET_TOTAL_ENTRADAS_SALIDAS(indicadorPersonalDto);
                        // For example, 2 entries and exits on that date while unconfirmed stops the run
                        // and asks for confirmation. With 3 it goes ahead.
                        if (iCont < 3 && indicadorFinSemana == false)
                        {
                            // No validation error is added here; the caller tells this case apart
                            // through GetNecesitaConfirm and can run again with the weekend flag
                            // set.
                            necesitaConfirmar = true;                            
                            result = false;
                        }

                    }
                }
               
               
              /*=========================FIN DE VALIDACION DE DIA LABORABLE ===============*/
                #endregion VALIDAR SI ES DIA LABORABLE
               
               
                if (result == true)
                { 
                    // Each record is looked up by its own CURP and inserted on the shared
                    // connection and transaction; a record whose CURP is not found is skipped and
                    // result is left unchanged.
                    for (int i = 0; i < listIndicadorPersonalDto.Count; i++)
                    {
                        indicadorDto = listIndicadorPersonalDto[i];

                        IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
                        personalDao = new PersonalDao(sqlConnection, sqlTransaction);

                        // A lookup that found nothing leaves personalDto null, so a fresh object
                        // is needed before the next CURP is set.
                        if (personalDto == null)
                            personalDto = new PersonalExtendedDto();
                        personalDto.sCurp = indicadorDto.sCurp;
                        personalDto = personalDao.GET_PERSONAL_CURP(personalDto);
                       
                        if (personalDto != null)//se comprueba que el personal exista
                        {
                            // The CURP written is the one returned by the lookup, not the one sent
                            // in.
                            indicadorDto.sCurp = personalDto.sCurp;                            
                            if (indicadorPersonalDao.INSERT_INDICADOR_BLOQUE(indicadorDto))
                            {
                                result = true;                                
                            }
                            else
                            {
                                result = false;
                                // The first failed insert ends the loop with false, and later
                                // records are not tried.
                                break;
                            }                            
                        }
                        
                      
                    }
                   
                }   
            
            }
            return result;
        }

        /// <summary>
        /// True only after a run stopped on the weekend check, so the caller can ask the user and
        /// send the block again with the weekend flag true.
        /// </summary>
        public bool GetNecesitaConfirm()
        {
            return necesitaConfirmar;
        }
    }
}
