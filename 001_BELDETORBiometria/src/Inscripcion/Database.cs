using System;
using System.Collections.Generic;
using System.Linq;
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
        private RecordCollection records;

        public Database()
        {
            HDBuscaHuellaCmd cmd = new HDBuscaHuellaCmd(new HDDigitalHuellaDto());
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

        public class RecordCollection : List<HDDigitalHuellaDto>
        {
            internal RecordCollection(IEnumerable<HDDigitalHuellaDto> records)
                : base(records)
            {
            }

            /// <summary>
            /// The records ordered by the matcher's score against the template, best first (a stable
            /// order among equal scores), so that a search of only the first records sees the likeliest.
            /// </summary>
            public IEnumerable<HDDigitalHuellaDto> GetEnumerator(byte[] template)
            {
                List<KeyValuePair<int, HDDigitalHuellaDto>> scored = new List<KeyValuePair<int, HDDigitalHuellaDto>>();
                Data.NMatcher.IdentifyStart(template);
                try
                {
                    foreach (HDDigitalHuellaDto record in this)
                    {
                        int score = record.bHuella != null && record.bHuella.Length > 0 ? Data.NMatcher.IdentifyNext(record.bHuella) : 0;
                        scored.Add(new KeyValuePair<int, HDDigitalHuellaDto>(score, record));
                    }
                }
                finally
                {
                    Data.NMatcher.IdentifyEnd();
                }
                return scored.OrderByDescending(p => p.Key).Select(p => p.Value).ToList();
            }
        }
    }
}
