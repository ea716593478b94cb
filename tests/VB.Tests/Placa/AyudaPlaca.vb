Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the PlaCA tests share: a form opened by frmMain's menu handler (frmMain.Menus.vb, while it is
''' out of the build: created as that handler creates it, a child of frmMain), and the text the
''' Excel stand-in saves for a report template.
''' </summary>
Friend Module AyudaPlaca

    Public Function AbrePlaca(Of T As {Form, New})(ByVal main As Global.IxdeVio.frmMain, ByVal handler As String) As T
        If main.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing Then
            Return AbreDesdeMenu(Of T)(main, handler)
        End If
        Dim frm As New T()
        frm.MdiParent = main
        frm.Show()
        Return frm
    End Function

    ''' <summary>The report the Excel stand-in wrote for a template ("" when none).</summary>
    Public Function Reporte(ByVal carpeta As String, ByVal plantilla As String) As String
        Dim ruta As String = Path.Combine(carpeta, plantilla & ".txt")
        Return If(File.Exists(ruta), File.ReadAllText(ruta), "")
    End Function

End Module
