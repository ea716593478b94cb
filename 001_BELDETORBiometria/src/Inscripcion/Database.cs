/*
 * Loads the stored tutor and authorised-person prints once, when the object is made, by running
 * HDBuscaHuellaCmd on a new HDDigitalHuellaDto. It wraps them in a RecordCollection that scores
 * each record's bHuella with Data.NMatcher.
 */
using System;
using BELDETOR.Command.Huella_Digital;
using BELDETOR.Dto.HuellaDigital;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Biometria.Inscripcion
{
    /// <summary>
    /// The stored prints of tutors and authorised persons, read through HDBuscaHuellaCmd when made.
    /// </summary>
    public class Database
    {
        private RecordCollection<HDDigitalHuellaDto> records;

        public Database()
        {
            HDBuscaHuellaCmd cmd = new HDBuscaHuellaCmd(new HDDigitalHuellaDto());
            ExceptionList errores = cmd.Execute();
            if (errores.Count > 0)
            {
                // Only the first error's description goes into the exception. Construction fails,
                // so no partly loaded collection is left behind.
                throw new ApplicationException(String.Format("Error cargando las huellas: {0}", errores.Exceptions[0].Description));
            }
            // The matcher is passed as a lambda, so Data.NMatcher is read at each search rather
            // than now.
            records = new RecordCollection<HDDigitalHuellaDto>(cmd.GetResultHuella(), () => Data.NMatcher, r => r.bHuella);
        }

        public RecordCollection<HDDigitalHuellaDto> Records
        {
            get { return records; }
        }
    }
}
