using System;
using Word = Microsoft.Office.Interop.Word;
using Excel = Microsoft.Office.Interop.Excel;
using System.Reflection;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// This static class contains a set of helper methods used in reporting
    /// </summary>
    public static class Reports
    {
        /// <summary>
        /// Initializes instance of the Word.ApplicationClass 
        /// and open specified template document in that instance.
        /// </summary>
        /// <param name="templateFilePath">Full physical path to report template</param>
        /// <returns></returns>
        public static Word.Application GetWordApplication(string templateFilePath)
        {
            Word.Application oWord = new Word.Application();

            Word.Documents oDocs = oWord.Application.Documents;
           
            object fileName = templateFilePath;
            object confirmConversions = null;
            object readOnly = true;
            object missing = Missing.Value;

            oDocs.Open(
                        ref fileName,
                        ref confirmConversions,
                        ref readOnly,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing,
                        ref missing
                        );
            if ( Convert.ToDouble(oWord.Version) > Convert.ToDouble("14.0") && oWord.ActiveWindow.View.Type == Word.WdViewType.wdReadingView)
            {
                oWord.ActiveWindow.View.Type = Word.WdViewType.wdPrintView;
            }
            return oWord;
        }

        public static Excel.Application GetExcelApplication(string templateFilePath)
        {
            Excel.Application oExcel = new Excel.Application();

            // A template that can't be opened leaves no instance behind: the caller never gets it to quit.
            try
            {
                oExcel.Application.Workbooks.Open(templateFilePath,
                        null,
                        true         // Indicates to open as read-only
                        );
            }
            catch
            {
                oExcel.Quit();
                throw;
            }
            return oExcel;
        }
    }
}
