/*
 * Changes an existing child removal (baja) and moves the related records into the removed state.
 * IsValidInput checks a baja date in the past against several rules: closed months, closed
 * coverage periods, inscription date, later attendance or justifications, the age-limit reason and
 * room history. Any failure adds a validation message and stops. PerformOperation marks the child,
 * credential and application as removed. It marks the insured parent as removed too when no child
 * remains counted under that NSS. It then writes the baja and deletes room assignments from the
 * month of the latest baja.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Net.Mail;
using BELDETOR.Common.Resources;

namespace BELDETOR.Command.Bajas
{
	/// <summary>
	///  ~Class	:  BajasModificarBajaCmd
	///  ~file 	:  BajasModificarBajaCmd.cs
	/// </summary>
	public class BajasModificarBajaCmd : AbstractCmd
	{


    #region Class Members
    #region Input


    //instancia a clase BajaDto
    private BajaDto bajasDto;
     

    #endregion

    #region Output
    #endregion
    #endregion


		#region Public Methods

    public BajasModificarBajaCmd(BajaDto dto)
    {
      this.bajasDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods
    /// <summary>
    /// Retorna el nombre de la clase
    /// </summary>
    /// <returns></returns>
		protected override string GetName()
		{
			return "BajasModificarBajaCmd";
		}


    /// <summary>
    /// retorna la cadena completa 
    /// </summary>
    /// <returns></returns>
		protected override string GetArgumentString()
		{
			return this.bajasDto.ToString();
		}

		/// <summary>
		/// Retorna si el se debe de hacer transaccional
		/// </summary>
		/// <returns></returns>
		protected override bool IsTransactional()
		{
			// The command is transactional, so the status updates, the baja update and the room
			// deletion in PerformOperation all run on the same connection and transaction.
			return true;
		}


    /// <summary>
    /// Función que se emplea para validar la entrada.
    /// </summary>
    /// <returns></returns>
		protected override bool IsValidInput()
    {
      bool result = true;

      // The comparison is on a nullable date. A null dFechaBaja or a date not earlier than now
      // skips every check below and passes.
      if (this.bajasDto.dFechaBaja < DateTime.Now)
      {
        // The month is padded to two digits, so month 3 becomes "03" and the key is the year
        // digits followed by the month. Later code also compares this key as an integer.
        String yearMonthBaja = bajasDto.dFechaBaja.Value.Year.ToString() + bajasDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');
        BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
        BitacoraEnviosDto estatusMes = new BitacoraEnviosDto();

        estatusMes.sMesInfo = yearMonthBaja;
        // True means the month has already been closed for sending, and the change is rejected.
        if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(estatusMes))
        {
          this.AddValidationError("No puede modificar la fecha de baja de un mes ya cerrado");
          return false;
        }

                //Obtener el período de vigencia
        RRE_VigengiaDerechosCierresDao periodoVigenciaDao = new RRE_VigengiaDerechosCierresDao(this.sqlConnection, this.sqlTransaction);
        PRE_VigenciaDerechoCierreDto periodoVigenciaDto = new PRE_VigenciaDerechoCierreDto();
        // Each month has two halves: day 15 falls in period 1 and day 16 falls in period 2.
        periodoVigenciaDto.iPeriodo = (bajasDto.dFechaBaja.Value.Day <= 15) ? (short)1 : (short)2;
        periodoVigenciaDto.iMes = (short)bajasDto.dFechaBaja.Value.Month;
        periodoVigenciaDto.iAnio = bajasDto.dFechaBaja.Value.Year;
        periodoVigenciaDto.bCerrado = true;
        // Asks for a closed period with this half, month and year; a non-null reply means it
        // exists.
        periodoVigenciaDto = periodoVigenciaDao.GET_EXISTE_PERIODO(periodoVigenciaDto);

        if (periodoVigenciaDto != null)
        {
          this.AddValidationError("No puede aplicar una baja de un período de vigencias ya cerrado.");
          return false;
        }

        // No se permite modificar bajas si se registraron asistencias posteriores al dia de baja
        NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);
        NinoDto ninoDto = new NinoDto();
        ninoDto.sCURPNino = bajasDto.sCURPNino;
        // The child is loaded by CURP, for the inscription date.
        ninoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

        if (ninoDto != null)
        {
          //la fecha de baja no debe de ser anterior a la fecha de inscripcion
          if (bajasDto.dFechaBaja < ninoDto.dFechaInscripcion)
          {
            this.AddValidationError("No se puede dar de baja al niño, ya que su fecha de inscripción es igual o posterior a la fecha de baja.");
            return false;
          }
        }
        else
        {
          this.AddValidationError("No puede se pudo obtener la fecha de inscripción del niño.");
          return false;
        }

        BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
        // Any attendance after the baja date blocks the change; justifications are checked next,
        // in the same way.
        if (bajasDao.COUNT_ASISTENCIAS(bajasDto) > 0)
        {
          this.AddValidationError("No se puede dar de baja al niño ya que tiene asistencias posteriores a la fecha de baja.");
          return false;
        }

        if (bajasDao.COUNT_JUSTIFICACIONES(bajasDto) > 0)
        {
          this.AddValidationError("No se puede dar de baja al niño ya que existen justificaciones registradas posteriores a la fecha de baja.");
          return false;
        }

        // Only reason "01" gets the extra room and age check.
        if (bajasDto.sCveMotivoBaja == "01")
        {
          if(bajasDao.VALIDA_BAJA_X_SALA_Y_TIPO_BAJA(bajasDto)==false)
          {
            this.AddValidationError("No se puede dar de baja al niño con el motivo (Limite de Edad) ya que no se encuentra inscrito en la ultima sala  o la edad que tiene aun esta dentro del limite permitido.");
            return false;
          }
        }

        String ultimoMesIngreso = ""; int mesUltimoIngreso=0; int mesSolicitadoBaja=0;
        SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
        SalaNinoDto salaNinoDto = new SalaNinoDto();
        salaNinoDto.sCURPNino = bajasDto.sCURPNino;
        ultimoMesIngreso = salaNinoDao.GET_ULTIMO_MES_INSCRITO(salaNinoDto);
        // Convert.ToInt32 turns a null string into 0, which never exceeds the requested month. An
        // empty or non-numeric string throws.
        mesUltimoIngreso = Convert.ToInt32(ultimoMesIngreso);
        mesSolicitadoBaja = Convert.ToInt32(yearMonthBaja);
        salaNinoDto.sMesIngreso = yearMonthBaja;
        salaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

        // If the child's last room entry is in a later month than the baja month, a room record
        // must exist for the baja month itself. Otherwise the room change has to be made first.
        if (mesUltimoIngreso > mesSolicitadoBaja)
        {
          if (salaNinoDto == null)
          {
            this.AddValidationError("Debe de realizar el cambio de sala del niño antes de darlo de baja.");
            return false;
          }
        }
 
      }
      
      // Every failure returns early, so reaching this line means the input passed.
      return result;
    }


    /// <summary>
    /// Realiza las operaciones a la base de datos.
    /// </summary>
    /// <returns></returns>
		protected override bool PerformOperation()
    {
      bool result = false;
      // One BajasDao is used for both UPDATE_BAJA and GET_MAX_FECHA_BAJA below.
      BajasDao dao = new BajasDao(this.sqlConnection, this.sqlTransaction);

      NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
      NinoDto ninoDto = new NinoDto();
      ninoDto.StartNullDto();
      ninoDto.sCURPNino = this.bajasDto.sCURPNino;
      ninoDto.siCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
      // result is overwritten by each later call, so the method returns the outcome of the last
      // operation that runs.
      result = ninoDao.UPDATE_NINO(ninoDto);

      CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
      CredencialDto credencialDto = new CredencialDto();
      credencialDto.StartNullDto();
      credencialDto.sCURPNino = this.bajasDto.sCURPNino;
      credencialDto.iCveEstatus = (short)BELDETOR.Framework.Util.Constants.ECredencial.BAJA;
      result = credencialDao.UPDATE_ESTATUS_CREDENCIAL(credencialDto);

      Inscripcion.SolicitudDao solDao = new Inscripcion.SolicitudDao(this.sqlConnection, this.sqlTransaction);
      SolicitudDto solDto = new SolicitudDto();
      solDto.StartNullDto();
      solDto.sCURPNino = this.bajasDto.sCURPNino;
      solDto.iCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
      result = solDao.UPDATE_ESTATUS_SOLICITUD(solDto);

      NinoDto ninoSindocaDto = new NinoDto();
      // The child is re-read by CURP after the status update, to obtain the NSS that links them to
      // the insured parent.
      ninoSindocaDto = ninoDao.GET_NINO_BY_CURP(ninoDto);
      if (ninoSindocaDto != null)
      {
        ninoDto.sNSS = ninoSindocaDto.sNSS;
        long numNinos = 0;
        // ninoDto now carries the NSS as well as the CURP and the removed status. A count of zero
        // marks the insured parent as removed too.
        numNinos = ninoDao.COUNT_NINOS_X_NSS(ninoDto);
        if (numNinos == 0)
        {
          // This check uses <=, while the other date checks use strict <.
          if (bajasDto.dFechaBaja.Value <= DateTime.Now)
          {
            AseguradoDao aseguradoDao = new AseguradoDao(this.sqlConnection, this.sqlTransaction);
            AseguradoDto aseguradoDto = new AseguradoDto();
            aseguradoDto.StartNullDto();
            aseguradoDto.sNSS = ninoSindocaDto.sNSS;
            aseguradoDto.siCveEstatus = (short)BELDETOR.Framework.Util.Constants.EEstatus.Baja;
            result = aseguradoDao.UPDATE_ASEGURADO(aseguradoDto);
          }
        }

      }


      // The baja record itself is written after all the status changes.
      result = dao.UPDATE_BAJA(this.bajasDto);

            //Aqui se debe de borrar de todos los cierres de sala a partir del periodo de la fecha de baja

      if (bajasDto.dFechaBaja < DateTime.Now)
      {
        BajaDto maxBajaDto = new BajaDto();
        SalaNinoDao salaDao = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
        SalaNinoDto salaDto = new SalaNinoDto();

        // The latest baja date on record gives the year-month key, padded the same way as in
        // validation, from which room assignments are deleted.
        maxBajaDto = dao.GET_MAX_FECHA_BAJA(this.bajasDto);
        salaDto.sCURPNino = this.bajasDto.sCURPNino;
        salaDto.sMesIngreso = maxBajaDto.dFechaBaja.Value.Year.ToString() + maxBajaDto.dFechaBaja.Value.Month.ToString().PadLeft(2, '0');
        result = salaDao.DELETE_SALA_NINO(salaDto);
      }

      // The value returned is the result of DELETE_SALA_NINO when that block ran, and otherwise
      // the result of UPDATE_BAJA.
      return result;
    }

		#endregion

		#region Internal Methods
		#endregion

		#region Private Methods
		#endregion
	}
}
