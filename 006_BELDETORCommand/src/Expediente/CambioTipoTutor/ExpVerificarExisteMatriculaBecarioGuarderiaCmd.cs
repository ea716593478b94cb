/*
 * Encrypted, read-only check of whether a matricula exists. It asks
 * EmpresaAseguradoDao.GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR for the NSS linked to that matricula
 * and records whether one came back. PerformOperation always reports success, so the answer is
 * read from GetResult, which is false before a run.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System;

namespace BELDETOR.Command.Expediente.CambioTipoTutor
{
    public class ExpVerificarExisteMatriculaBecarioGuarderiaCmd : AbstractCmd
    {
        string _matricula;
        bool _existeMatricula;

        public ExpVerificarExisteMatriculaBecarioGuarderiaCmd(string matricula)
        {
            this._matricula = matricula;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpVerificarExisteMatriculaBecarioGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            return this._matricula;
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            BELDETOR.Dao.EmpresaAseguradoDao empresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

            AseguradoDto aseguradoDto = empresaAseguradoDao.GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR(this._matricula);

            // A null or empty sNSS counts as not found, and any other value, even plain
            // whitespace, counts as found. For example, "" gives false and a non-empty NSS gives
            // true.
            if (String.IsNullOrEmpty(aseguradoDto.sNSS))
            {
                _existeMatricula = false;
            }
            else
            {
                _existeMatricula = true;
            }

            return true;
        }

        public bool GetResult()
        {
            return this._existeMatricula;
        }
    }
}
