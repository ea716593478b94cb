/*
 * Saves a batch of personnel indicators inside one transaction, validating the batch against its
 * first entry. The first entry's CURP is looked up, and its date is checked against today and
 * against any recorded leave. A weekend date with fewer than three recorded entries/exits is held
 * back until the caller sends the batch again with the confirmation flag set. Only when every
 * check passes are the entries inserted one by one, stopping at the first failed insert.
 * GetNecesitaConfirm reports whether the weekend rule blocked the save.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;


namespace BELDETOR.Command.Personal
{
    public class PersonalAgregarIndicadorBloqueCmd : AbstractCmd
    {
        /// <summary>
        /// Full batch to insert; entries go through INSERT_INDICADOR_BLOQUE in list order.
        /// </summary>
        private List<IndicadorPersonalExtendedDto> listIndicadorPersonalDto;
        /// <summary>
        /// Starts as the first entry and drives all validation. The insert loop reassigns it, so
        /// after a save it holds the last entry processed.
        /// </summary>
        private IndicadorPersonalExtendedDto indicadorDto;
        /// <summary>
        /// Caller's confirmation for weekend dates; when true, the low-count weekend check does not
        /// stop the save.
        /// </summary>
        private bool indicadorFinSemana = false;
        /// <summary>
        /// Set to true only by PerformOperation, when the weekend rule stops the save.
        /// </summary>
        private bool necesitaConfirmar = false;

        public PersonalAgregarIndicadorBloqueCmd(List<IndicadorPersonalExtendedDto> lisDto, bool indicador)
        {
            listIndicadorPersonalDto = lisDto;
            indicadorFinSemana = indicador;
            // An empty list leaves indicadorDto unset, and PerformOperation then reads and writes
            // nothing and returns true.
            if (lisDto.Count > 0)
            {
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

        /// <summary>
        /// The steps run in a fixed order: the date and leave checks first, the weekend check only
        /// if those passed, and the inserts only if everything passed. Validation errors add up, so
        /// a future date for someone on leave records both messages.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bEsCorrecto = true;
            if (listIndicadorPersonalDto.Count > 0)
            {
                PersonalDao _daoPersonal = new PersonalDao(sqlConnection, sqlTransaction);
                PersonalExtendedDto _PersonalDto = new PersonalExtendedDto();
                _PersonalDto.sCurp = indicadorDto.sCurp;
                // The lookup replaces _PersonalDto. A null result means no personnel matched the
                // CURP, which leads to the generic error below.
                _PersonalDto = _daoPersonal.GET_PERSONAL_CURP(_PersonalDto);
                if (_PersonalDto != null)
                {
                    if (indicadorDto.dFecha > DateTime.Now)
                    {
                        AddValidationError("No se puede registrar una asistencia con una fecha superior a la de hoy.");
                        bEsCorrecto = false;
                    }
                    // A siEstatus of 0 with a date after dFechaBaja is refused. For example, a
                    // leave dated the 10th blocks an indicator on the 12th but not one on the 9th.
                    if ((_PersonalDto.siEstatus == 0) && (indicadorDto.dFecha > _PersonalDto.dFechaBaja))
                    {
                        AddValidationError("No se puede registrar el indicador debido a que el personal tiene una baja registrada en una fecha anterior.");
                        bEsCorrecto = false;
                    }
                }
                else {
                    AddValidationError("Error al registrar el indicador. Intente de nuevo.");
                    bEsCorrecto = false;
                }
                if (bEsCorrecto)
                {
                    // Only Saturday and Sunday dates reach the entry/exit count; weekday batches
                    // go straight to the inserts.
                    if ((indicadorDto.dFecha.Value.DayOfWeek == DayOfWeek.Saturday) || (indicadorDto.dFecha.Value.DayOfWeek == DayOfWeek.Sunday))
                    {
                        IndicadorPersonalDao _indicadorDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
                        IndicadorPersonalDto _indicadorDto = new IndicadorPersonalDto();
                        Int64 iTotRegistros = 0;
                        // The count uses the indicator's date with time removed; for example a
                        // Saturday entry is checked against that Saturday's totals.
                        _indicadorDto.dFecha = indicadorDto.dFecha.Value.Date;
                        iTotRegistros = _indicadorDao.GET_TOTAL_ENTRADAS_SALIDAS(_indicadorDto);
                        // Fewer than 3 entries/exits recorded that day sets necesitaConfirmar and
                        // stops the save, so the caller can ask and resend with indicador true.
                        if (iTotRegistros < 3 && !indicadorFinSemana)
                        {
                            necesitaConfirmar = true;
                            bEsCorrecto = false;
                        }
                    }
                }
                if (bEsCorrecto)
                {
                    for (int i=0; i < listIndicadorPersonalDto.Count; i ++)
                    {
                        // Each entry's own CURP is looked up again, so one batch can cover several
                        // people even though only the first entry was validated.
                        indicadorDto = listIndicadorPersonalDto[i];
                        IndicadorPersonalDao _dao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
                        _daoPersonal = new PersonalDao(sqlConnection, sqlTransaction);
                        if (_PersonalDto == null)
                            _PersonalDto = new PersonalExtendedDto();
                        _PersonalDto.sCurp = indicadorDto.sCurp;
                        _PersonalDto = _daoPersonal.GET_PERSONAL_CURP(_PersonalDto);
                        // An entry whose CURP finds no personnel is skipped and leaves bEsCorrecto
                        // unchanged, so it does not make the result false.
                        if (_PersonalDto != null)
                        {
                            indicadorDto.sCurp = _PersonalDto.sCurp;
                            // A failed insert sets the result to false and leaves the loop. In a
                            // batch of three where the second insert fails, the third is never
                            // attempted. All inserts share sqlTransaction because the command is
                            // transactional.
                            if (_dao.INSERT_INDICADOR_BLOQUE(indicadorDto))
                            {
                                bEsCorrecto = true;
                            }
                            else
                            {
                                bEsCorrecto = false;
                                break;

                            }
                        }
                    }
                }
            }
            return bEsCorrecto;
        }

        /// <summary>
        /// Read after execution: true means the save was held back for weekend confirmation rather
        /// than refused by a validation error.
        /// </summary>
        public bool GetNecesitaConfirm()
        {
            return necesitaConfirmar;
        }
 

    }
}
