using System;
using System.Collections.Generic;
using System.Linq;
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
        private RecordCollection records;

        public Database()
        {
            PersonalObtenerHuellasCmd cmd = new PersonalObtenerHuellasCmd(new PersonalHuellaDigitalExtendedDto());
            ExceptionList errores = cmd.Execute();
            if (errores.Count > 0)
            {
                throw new ApplicationException(String.Format("Error cargando las huellas: {0}", errores.Exceptions[0].Description));
            }
            records = new RecordCollection(cmd.GetResultHuella());
        }

        public RecordCollection Records
        {
            get { return records; }
        }

        public class RecordCollection : List<PersonalHuellaDigitalExtendedDto>
        {
            internal RecordCollection(IEnumerable<PersonalHuellaDigitalExtendedDto> records)
                : base(records)
            {
            }

            /// <summary>
            /// The records ordered by the matcher's score against the template, best first (a stable
            /// order among equal scores), so that a search of only the first records sees the likeliest.
            /// </summary>
            public IEnumerable<PersonalHuellaDigitalExtendedDto> GetEnumerator(byte[] template)
            {
                List<KeyValuePair<int, PersonalHuellaDigitalExtendedDto>> scored = new List<KeyValuePair<int, PersonalHuellaDigitalExtendedDto>>();
                DataPersonal.NMatcher.IdentifyStart(template);
                try
                {
                    foreach (PersonalHuellaDigitalExtendedDto record in this)
                    {
                        int score = record.bHuella != null && record.bHuella.Length > 0 ? DataPersonal.NMatcher.IdentifyNext(record.bHuella) : 0;
                        scored.Add(new KeyValuePair<int, PersonalHuellaDigitalExtendedDto>(score, record));
                    }
                }
                finally
                {
                    DataPersonal.NMatcher.IdentifyEnd();
                }
                return scored.OrderByDescending(p => p.Key).Select(p => p.Value).ToList();
            }
        }
    }
}
