using System;
using System.Reflection;
using Microsoft.VisualBasic;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// OpenOffice for the reports: opens a template in OpenOffice through its service manager
    /// (ProgId com.sun.star.ServiceManager), runs dispatcher commands on the open document and
    /// builds the property values those commands take. The forms call the documents it returns
    /// late-bound.
    /// </summary>
    public static class OOoTools
    {
        private static object oServiceManager;
        private static object oDesktop;
        private static object oDispatcher;
        private static object oDocument;

        /// <summary>
        /// Whether a program answers to the name (a ProgId such as Excel.Application or a file
        /// type such as OpenOffice.org.xls).
        /// </summary>
        public static bool IsAppInstalled(string sApp)
        {
            try
            {
                return Interaction.CreateObject(sApp) != null;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Opens the file in OpenOffice, shown to the user, and returns the document.
        /// </summary>
        public static object OpenDocumentOpenOffice(string sFileName)
        {
            ConnectOpenOffice();
            oDocument = Invoke(oDesktop, "loadComponentFromURL", ConvertToURL(sFileName), "_blank", 0, new object[0]);
            return oDocument;
        }

        /// <summary>
        /// Lets go of OpenOffice; the open document stays with the user. With bTerminate,
        /// OpenOffice is closed.
        /// </summary>
        public static void DisconnectOpenOffice(bool bTerminate)
        {
            if (bTerminate && oDesktop != null)
            {
                Invoke(oDesktop, "terminate");
            }
            oDocument = null;
            oDispatcher = null;
            oDesktop = null;
            oServiceManager = null;
        }

        public static object MakePropertyValue(string cName, object uValue)
        {
            ConnectOpenOffice();
            object oPropertyValue = Invoke(oServiceManager, "Bridge_GetStruct", "com.sun.star.beans.PropertyValue");
            oPropertyValue.GetType().InvokeMember("Name", BindingFlags.SetProperty, null, oPropertyValue, new object[] { cName });
            oPropertyValue.GetType().InvokeMember("Value", BindingFlags.SetProperty, null, oPropertyValue, new object[] { uValue });
            return oPropertyValue;
        }

        /// <summary>
        /// Runs a dispatcher command (.uno:GoToCell, .uno:SetBorderStyle ...) on the document
        /// last opened.
        /// </summary>
        public static void execDispatch(string sCommand, object[] args)
        {
            object oFrame = Invoke(Invoke(oDocument, "getCurrentController"), "getFrame");
            Invoke(oDispatcher, "executeDispatch", oFrame, sCommand, "", 0, args);
        }

        /// <summary>
        /// The arguments of .uno:SetBorderStyle that draw a thin line around and between all the
        /// selected cells.
        /// </summary>
        public static object[] SetBorder()
        {
            return BorderStyle(true, true, true, true, true);
        }

        /// <summary>
        /// The arguments of .uno:SetBorderStyle that draw a thin line under the selected cell
        /// (a signature line).
        /// </summary>
        public static object[] SetBorderCelda()
        {
            return BorderStyle(false, false, false, true, false);
        }

        private static object[] BorderStyle(bool bLeft, bool bRight, bool bTop, bool bBottom, bool bInner)
        {
            // A border line is color, inner width, outer width and distance.
            object[] oLine = new object[] { 0, 0, 2, 0 };
            object[] oNone = new object[] { 0, 0, 0, 0 };
            return new object[]
            {
                MakePropertyValue("OuterBorder.LeftBorder", bLeft ? oLine : oNone),
                MakePropertyValue("OuterBorder.LeftDistance", 0),
                MakePropertyValue("OuterBorder.RightBorder", bRight ? oLine : oNone),
                MakePropertyValue("OuterBorder.RightDistance", 0),
                MakePropertyValue("OuterBorder.TopBorder", bTop ? oLine : oNone),
                MakePropertyValue("OuterBorder.TopDistance", 0),
                MakePropertyValue("OuterBorder.BottomBorder", bBottom ? oLine : oNone),
                MakePropertyValue("OuterBorder.BottomDistance", 0),
                MakePropertyValue("InnerBorder.Horizontal", bInner ? oLine : oNone),
                MakePropertyValue("InnerBorder.Vertical", bInner ? oLine : oNone),
                MakePropertyValue("InnerBorder.Flags", 0),
                MakePropertyValue("InnerBorder.ValidFlags", 127),
                MakePropertyValue("InnerBorder.DefaultDistance", 0)
            };
        }

        private static void ConnectOpenOffice()
        {
            if (oServiceManager != null)
            {
                return;
            }
            oServiceManager = Interaction.CreateObject("com.sun.star.ServiceManager");
            oDesktop = Invoke(oServiceManager, "createInstance", "com.sun.star.frame.Desktop");
            oDispatcher = Invoke(oServiceManager, "createInstance", "com.sun.star.frame.DispatchHelper");
        }

        private static string ConvertToURL(string sFileName)
        {
            return "file:///" + sFileName.Replace('\\', '/').TrimStart('/');
        }

        private static object Invoke(object obj, string sMethod, params object[] args)
        {
            return obj.GetType().InvokeMember(sMethod, BindingFlags.InvokeMethod, null, obj, args);
        }
    }
}
