/*
 * Carries three strings named for a new backup file, a data file and a log file. They can be set
 * through the three-argument constructor, copied from another instance, written as a
 * pipe-delimited line after the base text, or set to null together by StartNullDto.
 */
using System;

namespace BELDETOR.Dto.BDConfig
{
    public class BDConfigDto : AbstractDto
    {
        #region atributos
        string sarchivoBackUpNew = "";

        public string sArchivoBackUpNew
        {
            get { return sarchivoBackUpNew; }
            set { sarchivoBackUpNew = value; }
        }

        string sarchivoData = "";

        public string sArchivoData
        {
            get { return sarchivoData; }
            set { sarchivoData = value; }
        }

        string sarchivoLog = "";

        public string sArchivoLog
        {
            get { return sarchivoLog; }
            set { sarchivoLog = value; }
        }

        #endregion

        #region Contructores
        public BDConfigDto()
        {
        }



        /// <summary>
        /// The parameters share the field names, so this. is needed to assign the fields rather
        /// than assigning each parameter to itself.
        /// </summary>
        public BDConfigDto(string sarchivoBackUpNew, string sarchivoData, string sarchivoLog)
        {
            this.sarchivoBackUpNew = sarchivoBackUpNew;
            this.sarchivoData = sarchivoData;
            this.sarchivoLog = sarchivoLog;

        }


        public BDConfigDto(BDConfigDto dto)
        {
            sarchivoBackUpNew = dto.sarchivoBackUpNew;
            sarchivoData = dto.sarchivoData;
            sarchivoLog = dto.sarchivoLog;
        }

        #endregion

        #region metodos

        /// <summary>
        /// Reading the field or the property gives the same value; after StartNullDto the three
        /// segments are empty, leaving the base text followed by "|||".
        /// </summary>
        public override String ToString()
        {
            String line = "";
            line += base.ToString();

            line += sarchivoBackUpNew + "|";
            line += sArchivoData + "|";
            line += sArchivoLog + "|";
            return line;
        }


        public override void StartNullDto()
        {
            sarchivoBackUpNew = null;
            sArchivoData = null;
            sArchivoLog = null;


        }

        #endregion
    }

}
