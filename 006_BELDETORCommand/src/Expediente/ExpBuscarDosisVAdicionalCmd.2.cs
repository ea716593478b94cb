/*
 * Works out the next dose number for a card's vaccine. It counts the current maximum dose through
 * COUNT_NUM_MAX_DOSIS and adds one, then counts whether a Dosis with that number exists for the
 * vaccine and esquema. PerformOperation always returns true. The callers read the number and the
 * existence flag from the getters.
 */
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarDosisVAdicionalCmd : AbstractCmd
    {
      private CartillaVacunacionDto cartillaVacunacionDto;
      private bool resultExisteDosis;

      private long iNumMaxDosis = 0;
      private long iDosis = 0;

      private DosisDto dosisDto = new DosisDto();

      public ExpBuscarDosisVAdicionalCmd(CartillaVacunacionDto dto)
        {
          cartillaVacunacionDto = dto;
          bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarDosisVAdicionalCmd";
        }

        protected override string GetArgumentString()
        {
            return cartillaVacunacionDto.ToString();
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
          bool resultado = true;
          // ExisteDosis reads iNumMaxDosis, so ObetenerNumeroMaximoDosis must run first.
          ObetenerNumeroMaximoDosis();
          ExisteDosis();
          return resultado;
        }
      
        private bool ObetenerNumeroMaximoDosis()
        {
          bool resultado = true;
          CartillaVacunacionDao cvDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
          iNumMaxDosis = cvDao.COUNT_NUM_MAX_DOSIS(cartillaVacunacionDto);
          // A count of 0 gives 1 and a count of 3 gives 4.
          iNumMaxDosis = iNumMaxDosis == 0 ? 1 : (iNumMaxDosis + 1);
          
          return resultado;
        }

        private bool ExisteDosis()
        {
          bool resultado = true;
          DosisDao dao = new DosisDao(sqlConnection, sqlTransaction);
          dosisDto.sCveVacuna = this.cartillaVacunacionDto.sCveVacuna;
          // The dose key is the number as decimal text, for example "4".
          dosisDto.sCveDosis = iNumMaxDosis.ToString();
          // Reading .Value requires iCveEsquemaVacunacion to be set on the card DTO. A null value
          // throws InvalidOperationException.
          dosisDto.iCveEsquemaVacunacion = cartillaVacunacionDto.iCveEsquemaVacunacion.Value;
          iDosis = dao.COUNT_EXISTS_DOSIS(dosisDto);
          if (iDosis > 0)
          {
            resultExisteDosis = true;
          }
          else
          {
            resultExisteDosis = false;
          }
          return resultado;
        }

        public long GetResultNumMaxDosis()
        {
          return iNumMaxDosis;
        }
        
        public bool GetResultExisteDosis()
        {
          return resultExisteDosis;
        }
    }
}
