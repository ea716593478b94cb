using System;
using System.Collections.Generic;
using System.Linq;
using Neurotec.Biometrics;

namespace BELDETOR.Biometria
{
    /// <summary>
    /// Stored prints of one kind (tutors' and authorised persons', or the staff's), with the matcher
    /// of their module and the way to read each record's print.
    /// </summary>
    public class RecordCollection<T> : List<T>
    {
        private readonly Func<NMatcher> matcher;
        private readonly Func<T, byte[]> huella;

        internal RecordCollection(IEnumerable<T> records, Func<NMatcher> matcher, Func<T, byte[]> huella)
            : base(records)
        {
            this.matcher = matcher;
            this.huella = huella;
        }

        /// <summary>
        /// The records ordered by the matcher's score against the template, best first (a stable
        /// order among equal scores), so that a search of only the first records sees the likeliest.
        /// </summary>
        public IEnumerable<T> GetEnumerator(byte[] template)
        {
            NMatcher nMatcher = matcher();
            List<KeyValuePair<int, T>> scored = new List<KeyValuePair<int, T>>();
            nMatcher.IdentifyStart(template);
            try
            {
                foreach (T record in this)
                {
                    byte[] print = huella(record);
                    int score = print != null && print.Length > 0 ? nMatcher.IdentifyNext(print) : 0;
                    scored.Add(new KeyValuePair<int, T>(score, record));
                }
            }
            finally
            {
                nMatcher.IdentifyEnd();
            }
            return scored.OrderByDescending(p => p.Key).Select(p => p.Value).ToList();
        }
    }
}
