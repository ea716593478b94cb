/*
 * Finds the room that corresponds to a child's age in months through SalaNinoDao.GET_SALA_BY_EDAD.
 * PerformOperation succeeds only when the DAO returns a room, and GetResult hands that room back.
 * A null result means no room matched the age.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionObetenerSalaPorEdadCmd : AbstractCmd
    {
        /// <summary>
        /// Age in months, for example 18. It goes to the DAO unchanged, and GetArgumentString
        /// renders it as "18".
        /// </summary>
        private int edadMenorMeses ;
        /// <summary>
        /// Null until PerformOperation finds a room, so GetResult returns null both before
        /// execution and when no room matches.
        /// </summary>
        private SalaNinoDto salaNinoDto = null;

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
            bool result = false;
            
           
            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoDto = salaNinoDao.GET_SALA_BY_EDAD(edadMenorMeses);
            if (salaNinoDto != null)
                result = true;
            else
                result = false;
            
            return result;
        }
        public SalaNinoDto GetResult()
        {
           return salaNinoDto;

        }
    }
}
