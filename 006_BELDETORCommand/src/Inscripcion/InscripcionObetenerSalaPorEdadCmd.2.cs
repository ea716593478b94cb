/*
 * Finds the sala for an age in months and keeps it for GetResult. The age from the constructor
 * goes straight to GET_SALA_BY_EDAD. PerformOperation returns true when a SalaNinoDto comes back
 * and false when the DAO returns null, in which case GetResult also returns null.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Command;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionObetenerSalaPorEdadCmd : AbstractCmd
    {
        int edadMenorMeses;
        SalaNinoDto salaNinoDto;
        
        public InscripcionObetenerSalaPorEdadCmd(int edadMenorMeses)
        {
            this.edadMenorMeses = edadMenorMeses;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionObetenerSalaPorEdadCmd";
        }

        protected override string GetArgumentString()
        {
            // Reports the age as text, so 18 becomes "18".
            return edadMenorMeses.ToString();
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
            bool resultado = false;
            SalaNinoDao salaDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoDto = salaDao.GET_SALA_BY_EDAD(edadMenorMeses);
            if (salaNinoDto != null)
                resultado = true;
            else
                resultado = false;

            return resultado;
        }
        public SalaNinoDto GetResult()
        {
            return salaNinoDto;
        }
    }
}
