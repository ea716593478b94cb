/*
 * Reads the staff prints once, when the object is made, by running PersonalObtenerHuellasCmd on a
 * new PersonalHuellaDigitalExtendedDto. The result becomes a RecordCollection that scores each
 * record's bHuella with DataPersonal.NMatcher.
 */
using System;
using BELDETOR.Command.Personal;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Biometria.Personal
{
    /// <summary>
    /// The stored prints of the staff, read through PersonalObtenerHuellasCmd when made.
    /// </summary>
    public class Database
    {
        private RecordCollection<PersonalHuellaDigitalExtendedDto> records;

        public Database()
        {
            PersonalObtenerHuellasCmd cmd = new PersonalObtenerHuellasCmd(new PersonalHuellaDigitalExtendedDto());
            ExceptionList errores = cmd.Execute();
            if (errores.Count > 0)
            {
                // Any error stops construction with the first error's description, so no partial
                // collection is kept.
                throw new ApplicationException(String.Format("Error cargando las huellas: {0}", errores.Exceptions[0].Description));
            }
            // DataPersonal.NMatcher is read through a lambda when a search runs, so it need not be
            // set yet at this point.
            records = new RecordCollection<PersonalHuellaDigitalExtendedDto>(cmd.GetResultHuella(), () => DataPersonal.NMatcher, r => r.bHuella);
        }

        public RecordCollection<PersonalHuellaDigitalExtendedDto> Records
        {
            get { return records; }
        }
    }
}
