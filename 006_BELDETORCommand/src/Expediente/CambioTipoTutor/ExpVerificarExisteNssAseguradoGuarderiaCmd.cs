/*
 * Encrypted, read-only check of whether an insured person exists for a given NSS. It places the
 * NSS in a fresh AseguradoDto and calls AseguradoDao.GET_ASEGURADO_BY_NSS. It stores true when a
 * record comes back and false on null, while PerformOperation itself always returns true.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Expediente.CambioTipoTutor
{
    public class ExpVerificarExisteNssAseguradoGuarderiaCmd : AbstractCmd
    {
        string _nss;
        bool _existeNss;
        public ExpVerificarExisteNssAseguradoGuarderiaCmd(string nss)
        {
            this._nss = nss;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpVerificarExisteNssAseguradoGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            return this._nss;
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
            BELDETOR.Dto.AseguradoDto aseguradoDto = new AseguradoDto();
            aseguradoDto.sNSS = this._nss;
            BELDETOR.Dao.AseguradoDao aseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            // The lookup DTO is replaced by the DAO's result, so a null return is the only sign of
            // absence. The contents of a returned record, including its sNSS, are not checked.
            aseguradoDto = aseguradoDao.GET_ASEGURADO_BY_NSS(aseguradoDto);

            if (aseguradoDto== null)
            {
                _existeNss = false;
            }
            else
            {
                _existeNss = true;
            }

            return true;
        }

        public bool GetResult()
        {
            return this._existeNss;
        }
    }
}
