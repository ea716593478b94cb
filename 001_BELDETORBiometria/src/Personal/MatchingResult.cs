using BELDETOR.Dto.Personal;

namespace BELDETOR.Biometria.Personal
{
    /// <summary>
    /// A stored staff print and the score it got against the probe. RecordId is the CURP it belongs to.
    /// </summary>
    public struct MatchingResult
    {
        private PersonalHuellaDigitalExtendedDto record;
        private int score;

        public MatchingResult(PersonalHuellaDigitalExtendedDto record, int score)
        {
            this.record = record;
            this.score = score;
        }

        public PersonalHuellaDigitalExtendedDto Record
        {
            get { return record; }
        }

        public int Score
        {
            get { return score; }
        }

        public string RecordId
        {
            get { return record.sCurp; }
        }
    }
}
