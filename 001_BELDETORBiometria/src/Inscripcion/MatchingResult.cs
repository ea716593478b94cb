using BELDETOR.Dto.HuellaDigital;

namespace BELDETOR.Biometria.Inscripcion
{
    /// <summary>
    /// A stored print and the score it got against the probe. RecordId is the CURP it belongs to.
    /// </summary>
    public struct MatchingResult
    {
        private HDDigitalHuellaDto record;
        private int score;

        public MatchingResult(HDDigitalHuellaDto record, int score)
        {
            this.record = record;
            this.score = score;
        }

        public HDDigitalHuellaDto Record
        {
            get { return record; }
        }

        public int Score
        {
            get { return score; }
        }

        public string RecordId
        {
            get { return record.sCURP; }
        }
    }
}
