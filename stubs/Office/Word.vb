' Stand-in for Microsoft Word as reached through its interop assembly (Microsoft.Office.Interop.Word):
' only what 009 (Util.Reports.GetWordApplication) and 013's Word reports call. A document opens a
' report template (the XML form read by Hojas.vb: its tables and bookmarks); once the application is
' made visible, each document is written, and written again after every change, to
' <OFFICE_OUTPUT_DIR, by default temp/Office>/<template name>.txt.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports StandIn

Namespace Microsoft.Office.Interop.Word

    <ProgId("Word.Application")>
    Public Class Application
        Private ReadOnly _documents As Documents
        Private ReadOnly _activeWindow As New Window()
        Private _visible As Boolean

        Public Sub New()
            _documents = New Documents(Me)
        End Sub

        ''' <summary>
        ''' Showing the application shows its documents: each is written out, and from then on
        ''' after every change.
        ''' </summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each documento As Document In _documents.Lista
                        documento.Guardar()
                    Next
                End If
            End Set
        End Property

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
        Private ReadOnly _application As Application

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Document
            Get
                Return Lista(CInt(Index) - 1)
            End Get
        End Property

        Public Function Open(ByRef FileName As Object, ByRef ConfirmConversions As Object, ByRef [ReadOnly] As Object, ByRef AddToRecentFiles As Object,
                             ByRef PasswordDocument As Object, ByRef PasswordTemplate As Object, ByRef Revert As Object, ByRef WritePasswordDocument As Object,
                             ByRef WritePasswordTemplate As Object, ByRef Format As Object, ByRef Encoding As Object, ByRef Visible As Object,
                             ByRef OpenAndRepair As Object, ByRef DocumentDirection As Object, ByRef NoEncodingDialog As Object, ByRef XMLTransform As Object) As Document
            Dim documento As New Document(_application, CStr(FileName))
            Lista.Add(documento)
            Return documento
        End Function
    End Class

    Public Class Document
        Private ReadOnly _application As Application
        Private ReadOnly _fullName As String
        Private ReadOnly _tables As New Tables()
        Private ReadOnly _bookmarks As New Bookmarks()

        Friend Sub New(application As Application, archivo As String)
            _application = application
            _fullName = archivo
            Dim raiz As XElement = Archivos.LeerPlantilla(archivo)
            For Each e As XElement In raiz.Elements("table")
                _tables.Lista.Add(New Table(New Hoja(e.@name) With {.Cambio = AddressOf Cambio}))
            Next
            For Each e As XElement In raiz.Elements("bookmark")
                _bookmarks.Lista.Add(New Bookmark(e.@name, AddressOf Cambio))
            Next
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return _fullName
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return _tables
            End Get
        End Property

        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return _bookmarks
            End Get
        End Property

        Private Sub Cambio()
            If _application.Visible Then Guardar()
        End Sub

        Friend Sub Guardar()
            Archivos.Guardar("OFFICE_OUTPUT_DIR", "Office", Path.GetFileName(Archivos.Ruta(_fullName)),
                Sub(w)
                    For i As Integer = 0 To _tables.Lista.Count - 1
                        w.WriteLine("table" & vbTab & i & vbTab & _tables.Lista(i).Hoja.Nombre)
                        _tables.Lista(i).Hoja.EscribirEn(w)
                    Next
                    For Each b As Bookmark In _bookmarks.Lista
                        w.WriteLine("bookmark" & vbTab & b.Nombre & vbTab & Archivos.Texto(b.Texto))
                    Next
                End Sub)
        End Sub
    End Class

    Public Class Tables
        Friend ReadOnly Lista As New List(Of Table)

        ''' <summary>
        ''' A table by its 1-based position.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Integer) As Table
            Get
                Return Lista(Index - 1)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A table; Cell(1, 1) is the output's A1.
    ''' </summary>
    Public Class Table
        Friend ReadOnly Hoja As Hoja
        Private ReadOnly _rows As Rows

        Friend Sub New(hoja As Hoja)
            Me.Hoja = hoja
            _rows = New Rows(hoja)
        End Sub

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            Return New Cell(Hoja, Row - 1, Column - 1)
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                Return _rows
            End Get
        End Property
    End Class

    Public Class Rows
        Private ReadOnly _hoja As Hoja

        Friend Sub New(hoja As Hoja)
            _hoja = hoja
        End Sub

        ''' <summary>
        ''' Adds a row at the end of the table (its cells are empty until written).
        ''' </summary>
        Public Function Add(Optional BeforeRow As Object = Nothing) As Object
            If BeforeRow IsNot Nothing Then Throw New NotSupportedException("Rows.Add(BeforeRow)")
            Return Nothing
        End Function
    End Class

    Public Class Cell
        Private ReadOnly _range As Range

        Friend Sub New(hoja As Hoja, fila As Integer, columna As Integer)
            _range = New Range(Function() CStr(hoja.Valor(fila, columna)), Sub(t) hoja.Escribir(fila, columna, t))
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _range
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly _leer As Func(Of String)
        Private ReadOnly _escribir As Action(Of String)

        Friend Sub New(leer As Func(Of String), escribir As Action(Of String))
            _leer = leer
            _escribir = escribir
        End Sub

        Public Property Text As String
            Get
                Return _leer()
            End Get
            Set(value As String)
                _escribir(value)
            End Set
        End Property
    End Class

    Public Class Bookmarks
        Friend ReadOnly Lista As New List(Of Bookmark)

        Default Public ReadOnly Property Item(Index As Object) As Bookmark
            Get
                Dim b As Bookmark = Lista.Find(Function(m) m.Nombre = CStr(Index))
                If b Is Nothing Then Throw New COMException("No existe el marcador " & CStr(Index))
                Return b
            End Get
        End Property
    End Class

    Public Class Bookmark
        Friend ReadOnly Nombre As String
        Friend Texto As String = ""
        Private ReadOnly _range As Range

        Friend Sub New(nombre As String, cambio As Action)
            Me.Nombre = nombre
            _range = New Range(Function() Texto, Sub(t)
                                                     Texto = t
                                                     cambio()
                                                 End Sub)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _range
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
