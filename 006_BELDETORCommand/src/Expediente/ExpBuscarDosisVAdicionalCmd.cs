/*
 * Works out the next dose number for the vaccine in a CartillaVacunacionDto and checks whether
 * that dose is defined. ObetenerNumeroMaximoDosis must run before ExisteDosis, because the second
 * step builds its DosisDto filter from iNumMaxDosis. The command always reports true. Callers read
 * the next number and the existence flag through the two getters.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using System.Data.SqlClient;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarDosisVAdicionalCmd : AbstractCmd
    {
        CartillaVacunacionDto cartillaVacunacionDto;
        Boolean resultExisteDosis;
        /// <summary>
        /// After PerformOperation, iNumMaxDosis holds the next dose number, not the maximum that
        /// was counted.
        /// </summary>
        Int64 iNumMaxDosis = 0, iDosis = 0;
        DosisDto dosisDto = new DosisDto();

        public ExpBuscarDosisVAdicionalCmd(CartillaVacunacionDto dto)
        {
            this.cartillaVacunacionDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarDosisVAdicionalCmd";
        }

        protected override string GetArgumentString()
        {
            return this.cartillaVacunacionDto.ToString();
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
            Boolean x = true;

            ObetenerNumeroMaximoDosis();

            ExisteDosis();

            return x;
        }

        private bool ObetenerNumeroMaximoDosis()
        {
            bool x = true;

            CartillaVacunacionDao cartillaVacunacionDao = new CartillaVacunacionDao(this.sqlConnection, this.sqlTransaction);

            iNumMaxDosis = cartillaVacunacionDao.COUNT_NUM_MAX_DOSIS(cartillaVacunacionDto);//Obtener el numero de la maxima dosis

            // For example, a count of 0 yields 1 and a count of 2 yields 3, so the value is always
            // at least 1 afterwards.
            iNumMaxDosis = (iNumMaxDosis == 0) ? 1 : ++iNumMaxDosis;//Siguiente numero de dosis, 0 cuando es niño nuevo, +1 para sig. dosis

            return x;
        }

        private bool ExisteDosis()
        {
            bool x = true;
            DosisDao dosisDao = new DosisDao(this.sqlConnection, this.sqlTransaction);

            dosisDto.sCveVacuna = cartillaVacunacionDto.sCveVacuna;
            // The dose key is the number as text, for example "3". The vaccine and scheme keys
            // come from the input dto.
            dosisDto.sCveDosis = iNumMaxDosis.ToString();
            dosisDto.iCveEsquemaVacunacion = cartillaVacunacionDto.iCveEsquemaVacunacion;

            iDosis = dosisDao.COUNT_EXISTS_DOSIS(dosisDto);

            // Any positive count means the dose exists; the count itself is kept only in iDosis.
            if (iDosis > 0)
            {
                resultExisteDosis = true;
            }
            else
            { 
                resultExisteDosis = false;
            }

            return x;
        }

        public Int64 GetResultNumMaxDosis()
        {
            return this.iNumMaxDosis;
        }

        public Boolean GetResultExisteDosis()
        {
            return this.resultExisteDosis;
        }


        
    }
}
