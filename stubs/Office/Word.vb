' Stand-in for Microsoft Word as reached through its interop assembly (Microsoft.Office.Interop.Word):
' only what 009 (Util.Reports.GetWordApplication) calls. No code writes into a Word document, so a
' document keeps only the file it was opened from.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    <ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly _documents As New Documents()
        Private ReadOnly _activeWindow As New Window()

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Documents As Documents
            Get
                Return _documents
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return "16.0"
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return _activeWindow
            End Get
        End Property
    End Class

    Public Class Documents
        Friend ReadOnly Lista As New List(Of Document)

        Public Function Open(ByRef FileName As Object, ByRef ConfirmConversions As Object, ByRef [ReadOnly] As Object, ByRef AddToRecentFiles As Object,
                             ByRef PasswordDocument As Object, ByRef PasswordTemplate As Object, ByRef Revert As Object, ByRef WritePasswordDocument As Object,
                             ByRef WritePasswordTemplate As Object, ByRef Format As Object, ByRef Encoding As Object, ByRef Visible As Object,
                             ByRef OpenAndRepair As Object, ByRef DocumentDirection As Object, ByRef NoEncodingDialog As Object, ByRef XMLTransform As Object) As Document
            Dim documento As New Document(CStr(FileName))
            Lista.Add(documento)
            Return documento
        End Function
    End Class

    Public Class Document
        Private ReadOnly _fullName As String

        Friend Sub New(archivo As String)
            _fullName = archivo
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return _fullName
            End Get
        End Property
    End Class

    Public Class Window
        Public ReadOnly Property View As New View()
    End Class

    Public Class View
        Public Property Type As WdViewType = WdViewType.wdPrintView
    End Class

    Public Enum WdViewType
        wdPrintView = 3
        wdReadingView = 7
    End Enum

End Namespace
