' Stand-in for OpenOffice.org (Calc and Writer) as reached through its automation bridge: the service
' manager (ProgId com.sun.star.ServiceManager) that BELDETOR.Framework.Util.OOoTools creates, the
' desktop that opens a report template, the dispatcher, and the documents, sheets, text tables, cells
' and bookmarks that the report code calls late-bound; only the members called. The ProgIds
' OpenOffice.org.xls and OpenOffice.org.doc (the file types OOoTools.IsAppInstalled asks for) are the
' two kinds of document. A template is the XML form read by stubs/Office/Hojas.vb; a document opened
' from it is shown, so it is written, and written again after every change, to
' <OPENOFFICE_OUTPUT_DIR, by default temp/OpenOffice>/<template name>.txt.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports StandIn

Namespace OpenOffice

    <ProgId("com.sun.star.ServiceManager")>
    Public Class ServiceManager
        Public Function createInstance(ServiceSpecifier As String) As Object
            Select Case ServiceSpecifier
                Case "com.sun.star.frame.Desktop"
                    Return New Desktop()
                Case "com.sun.star.frame.DispatchHelper"
                    Return New DispatchHelper()
            End Select
            Throw New COMException("Servicio no disponible: " & ServiceSpecifier)
        End Function

        Public Function Bridge_GetStruct(StructName As String) As Object
            If StructName = "com.sun.star.beans.PropertyValue" Then Return New PropertyValue()
            Throw New COMException("Estructura no disponible: " & StructName)
        End Function
    End Class

    Public Class PropertyValue
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class Desktop
        ''' <summary>
        ''' Opens the template at a file:/// URL as a spreadsheet (root element workbook) or a text
        ''' document (root element document), and shows it.
        ''' </summary>
        Public Function loadComponentFromURL(URL As String, TargetFrameName As String, SearchFlags As Integer, Arguments As Object()) As Object
            Dim archivo As String = Uri.UnescapeDataString(URL.Substring("file://".Length))
            If archivo.Length > 2 AndAlso archivo(2) = ":"c Then archivo = archivo.Substring(1)
            Dim raiz As XElement = Archivos.LeerPlantilla(archivo)
            Dim documento As Document
            If raiz.Name.LocalName = "workbook" Then
                documento = New SpreadsheetDocument(archivo, raiz)
            Else
                documento = New TextDocument(archivo, raiz)
            End If
            documento.Guardar()
            Return documento
        End Function

        Public Function terminate() As Boolean
            Return True
        End Function
    End Class

    Public Class DispatchHelper
        Public Function executeDispatch(DispatchProvider As Object, URL As String, TargetFrameName As String, SearchFlags As Integer, Arguments As Object()) As Object
            DirectCast(DispatchProvider, Frame).Documento.Ejecutar(URL, Arguments)
            Return Nothing
        End Function
    End Class

    Public Class Controller
        Private ReadOnly _frame As Frame

        Friend Sub New(documento As Document)
            _frame = New Frame(documento)
        End Sub

        Public Function getFrame() As Frame
            Return _frame
        End Function
    End Class

    Public Class Frame
        Friend ReadOnly Documento As Document

        Friend Sub New(documento As Document)
            Me.Documento = documento
        End Sub
    End Class

    Public MustInherit Class Document
        Private ReadOnly _nombre As String
        Private ReadOnly _controller As Controller

        Friend Sub New(archivo As String)
            _nombre = Path.GetFileName(Archivos.Ruta(archivo))
            _controller = New Controller(Me)
        End Sub

        Public Function getCurrentController() As Controller
            Return _controller
        End Function

        Friend Sub Guardar()
            Archivos.Guardar("OPENOFFICE_OUTPUT_DIR", "OpenOffice", _nombre, AddressOf Escribir)
        End Sub

        Protected MustOverride Sub Escribir(w As TextWriter)

        Friend Overridable Sub Ejecutar(comando As String, argumentos As Object())
            Throw New NotSupportedException(comando)
        End Sub
    End Class

    <ProgId("OpenOffice.org.xls")>
    Public Class SpreadsheetDocument
        Inherits Document

        Private ReadOnly _sheets As New Spreadsheets()
        Private f1, c1, f2, c2 As Integer

        Public Sub New()
            MyBase.New("")
        End Sub

        Friend Sub New(archivo As String, raiz As XElement)
            MyBase.New(archivo)
            For Each e As XElement In raiz.Elements("sheet")
                _sheets.Lista.Add(New Spreadsheet(New Hoja(e.@name) With {.Cambio = AddressOf Guardar}))
            Next
        End Sub

        Public ReadOnly Property Sheets As Spreadsheets
            Get
                Return _sheets
            End Get
        End Property

        Protected Overrides Sub Escribir(w As TextWriter)
            For i As Integer = 0 To _sheets.Lista.Count - 1
                w.WriteLine("sheet" & vbTab & i & vbTab & _sheets.Lista(i).Hoja.Nombre)
                _sheets.Lista(i).Hoja.EscribirEn(w)
            Next
        End Sub

        ''' <summary>
        ''' .uno:GoToCell selects the cells of its ToPoint on the first sheet; any other command
        ''' (.uno:SetBorderStyle, .uno:ToggleMergeCells ...) is kept as formats of the selection,
        ''' one per argument.
        ''' </summary>
        Friend Overrides Sub Ejecutar(comando As String, argumentos As Object())
            Dim hoja As Hoja = _sheets.Lista(0).Hoja
            For Each a As Object In argumentos
                Dim p As PropertyValue = DirectCast(a, PropertyValue)
                If comando = ".uno:GoToCell" Then
                    Archivos.LeerDireccion(CStr(p.Value), f1, c1, f2, c2)
                Else
                    hoja.DarFormato(f1, c1, f2, c2, comando & " " & p.Name, p.Value)
                End If
            Next
        End Sub
    End Class

    Public Class Spreadsheets
        Friend ReadOnly Lista As New List(Of Spreadsheet)

        Public Function getByIndex(Index As Integer) As Object
            Return Lista(Index)
        End Function
    End Class

    Public Class Spreadsheet
        Friend ReadOnly Hoja As Hoja

        Friend Sub New(hoja As Hoja)
            Me.Hoja = hoja
        End Sub

        Public Function getCellByPosition(nColumn As Integer, nRow As Integer) As Cell
            Return New Cell(Hoja, nRow, nColumn, nRow, nColumn)
        End Function

        Public Function getCellRangeByPosition(nLeft As Integer, nTop As Integer, nRight As Integer, nBottom As Integer) As Cell
            Return New Cell(Hoja, nTop, nLeft, nBottom, nRight)
        End Function

        Public ReadOnly Property Rows As TableRows
            Get
                Return New TableRows(Hoja)
            End Get
        End Property

        Public Function getRows() As TableRows
            Return New TableRows(Hoja)
        End Function

        Public ReadOnly Property Columns As TableColumns
            Get
                Return New TableColumns(Hoja)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A cell, or a block of cells, of a sheet or a text table.
    ''' </summary>
    Public Class Cell
        Private ReadOnly _hoja As Hoja
        Private ReadOnly f1, c1, f2, c2 As Integer

        Friend Sub New(hoja As Hoja, fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer)
            _hoja = hoja
            f1 = fila1
            c1 = columna1
            f2 = fila2
            c2 = columna2
        End Sub

        Public Property [String] As String
            Get
                Return Convert.ToString(_hoja.Valor(f1, c1))
            End Get
            Set(value As String)
                _hoja.Escribir(f1, c1, value)
            End Set
        End Property

        Public Sub setString(aString As String)
            _hoja.Escribir(f1, c1, aString)
        End Sub

        Public Property Value As Object
            Get
                Return _hoja.Valor(f1, c1)
            End Get
            Set(value As Object)
                _hoja.Escribir(f1, c1, value)
            End Set
        End Property

        Public ReadOnly Property CellName As String
            Get
                Return Archivos.NombreCelda(f1, c1)
            End Get
        End Property

        Private Function Formato(nombre As String) As Object
            Return _hoja.Formato(f1, c1, nombre)
        End Function

        Private Sub DarFormato(nombre As String, valor As Object)
            _hoja.DarFormato(f1, c1, f2, c2, nombre, valor)
        End Sub

        Public Property CellBackColor As Object
            Get
                Return Formato("CellBackColor")
            End Get
            Set(value As Object)
                DarFormato("CellBackColor", value)
            End Set
        End Property

        Public Property CharColor As Object
            Get
                Return Formato("CharColor")
            End Get
            Set(value As Object)
                DarFormato("CharColor", value)
            End Set
        End Property

        Public Property CharWeight As Object
            Get
                Return Formato("CharWeight")
            End Get
            Set(value As Object)
                DarFormato("CharWeight", value)
            End Set
        End Property

        Public Property CharPosture As Object
            Get
                Return Formato("CharPosture")
            End Get
            Set(value As Object)
                DarFormato("CharPosture", value)
            End Set
        End Property

        Public Property HoriJustify As Object
            Get
                Return Formato("HoriJustify")
            End Get
            Set(value As Object)
                DarFormato("HoriJustify", value)
            End Set
        End Property

        Public Property VertJustify As Object
            Get
                Return Formato("VertJustify")
            End Get
            Set(value As Object)
                DarFormato("VertJustify", value)
            End Set
        End Property

        Public Property Orientation As Object
            Get
                Return Formato("Orientation")
            End Get
            Set(value As Object)
                DarFormato("Orientation", value)
            End Set
        End Property

        Public Property TopBorder As Object
            Get
                Return Formato("TopBorder")
            End Get
            Set(value As Object)
                DarFormato("TopBorder", value)
            End Set
        End Property

        Public Property BottomBorder As Object
            Get
                Return Formato("BottomBorder")
            End Get
            Set(value As Object)
                DarFormato("BottomBorder", value)
            End Set
        End Property

        Public Property TableBorder As Object
            Get
                Return Formato("TableBorder")
            End Get
            Set(value As Object)
                DarFormato("TableBorder", value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The rows of a sheet or text table: inserting at an index moves that row and those below it
    ''' down.
    ''' </summary>
    Public Class TableRows
        Private ReadOnly _hoja As Hoja

        Friend Sub New(hoja As Hoja)
            _hoja = hoja
        End Sub

        Public Sub insertByIndex(nIndex As Integer, nCount As Integer)
            _hoja.Desplazar(True, nIndex, nCount)
        End Sub

        Public Sub removeByIndex(nIndex As Integer, nCount As Integer)
            _hoja.Desplazar(True, nIndex, -nCount)
        End Sub

        Public Function getByIndex(Index As Integer) As Object
            Return New TableRow(_hoja, Index)
        End Function
    End Class

    Public Class TableRow
        Private ReadOnly _hoja As Hoja
        Private ReadOnly _fila As Integer

        Friend Sub New(hoja As Hoja, fila As Integer)
            _hoja = hoja
            _fila = fila
        End Sub

        Public Property BackColor As Object
            Get
                Return _hoja.Formato(_fila, 0, "BackColor")
            End Get
            Set(value As Object)
                _hoja.DarFormato(_fila, 0, _fila, Hoja.MaxColumna, "BackColor", value)
            End Set
        End Property
    End Class

    Public Class TableColumns
        Private ReadOnly _hoja As Hoja

        Friend Sub New(hoja As Hoja)
            _hoja = hoja
        End Sub

        Public Sub removeByIndex(nIndex As Integer, nCount As Integer)
            _hoja.Desplazar(False, nIndex, -nCount)
        End Sub
    End Class

    <ProgId("OpenOffice.org.doc")>
    Public Class TextDocument
        Inherits Document

        Private ReadOnly _tables As New TextTables()
        Private ReadOnly _bookmarks As New Bookmarks()

        Public Sub New()
            MyBase.New("")
        End Sub

        Friend Sub New(archivo As String, raiz As XElement)
            MyBase.New(archivo)
            For Each e As XElement In raiz.Elements("table")
                _tables.Lista.Add(New TextTable(New Hoja(e.@name) With {.Cambio = AddressOf Guardar}))
            Next
            For Each e As XElement In raiz.Elements("bookmark")
                _bookmarks.Lista.Add(New Bookmark(e.@name, AddressOf Guardar))
            Next
        End Sub

        Public Function getTextTables() As TextTables
            Return _tables
        End Function

        Public Function getBookmarks() As Bookmarks
            Return _bookmarks
        End Function

        Protected Overrides Sub Escribir(w As TextWriter)
            For i As Integer = 0 To _tables.Lista.Count - 1
                w.WriteLine("table" & vbTab & i & vbTab & _tables.Lista(i).Hoja.Nombre)
                _tables.Lista(i).Hoja.EscribirEn(w)
            Next
            For Each b As Bookmark In _bookmarks.Lista
                w.WriteLine("bookmark" & vbTab & b.Nombre & vbTab & Archivos.Texto(b.Texto))
            Next
        End Sub
    End Class

    Public Class TextTables
        Friend ReadOnly Lista As New List(Of TextTable)

        Public Function getByIndex(Index As Integer) As Object
            Return Lista(Index)
        End Function
    End Class

    ''' <summary>
    ''' A text table; its cells are named like a sheet's (A1 is column 0, row 0).
    ''' </summary>
    Public Class TextTable
        Friend ReadOnly Hoja As Hoja

        Friend Sub New(hoja As Hoja)
            Me.Hoja = hoja
        End Sub

        Public Function getCellByName(CellName As String) As Cell
            Dim f1, c1, f2, c2 As Integer
            Archivos.LeerDireccion(CellName, f1, c1, f2, c2)
            Return New Cell(Hoja, f1, c1, f1, c1)
        End Function

        Public Function getCellByPosition(nColumn As Integer, nRow As Integer) As Cell
            Return New Cell(Hoja, nRow, nColumn, nRow, nColumn)
        End Function

        Public Function getCellRangeByPosition(nLeft As Integer, nTop As Integer, nRight As Integer, nBottom As Integer) As Cell
            Return New Cell(Hoja, nTop, nLeft, nBottom, nRight)
        End Function

        Public Function getRows() As TableRows
            Return New TableRows(Hoja)
        End Function

        Public Function createCursorByCellName(CellName As String) As TextTableCursor
            Dim f1, c1, f2, c2 As Integer
            Archivos.LeerDireccion(CellName, f1, c1, f2, c2)
            Return New TextTableCursor(Hoja, f1, c1)
        End Function
    End Class

    ''' <summary>
    ''' A cursor on a text table's cells: what it sets (character formats, merging, splitting) is
    ''' kept as formats of the cells it spans.
    ''' </summary>
    Public Class TextTableCursor
        Private ReadOnly _hoja As Hoja
        Private ReadOnly _fila As Integer
        Private _columna1, _columna2 As Integer

        Friend Sub New(hoja As Hoja, fila As Integer, columna As Integer)
            _hoja = hoja
            _fila = fila
            _columna1 = columna
            _columna2 = columna
        End Sub

        Private Sub DarFormato(nombre As String, valor As Object)
            _hoja.DarFormato(_fila, _columna1, _fila, _columna2, nombre, valor)
        End Sub

        Public Function goRight(nCount As Integer, bExpand As Boolean) As Boolean
            If Not bExpand Then _columna1 += nCount
            _columna2 += nCount
            Return True
        End Function

        Public Function mergeRange() As Boolean
            DarFormato("mergeRange", True)
            Return True
        End Function

        Public Function splitRange(Count As Integer, Horizontal As Boolean) As Boolean
            DarFormato("splitRange", Count)
            Return True
        End Function

        Public Property CharWeight As Object
            Get
                Return _hoja.Formato(_fila, _columna1, "CharWeight")
            End Get
            Set(value As Object)
                DarFormato("CharWeight", value)
            End Set
        End Property

        Public Property CharHeight As Object
            Get
                Return _hoja.Formato(_fila, _columna1, "CharHeight")
            End Get
            Set(value As Object)
                DarFormato("CharHeight", value)
            End Set
        End Property
    End Class

    Public Class Bookmarks
        Friend ReadOnly Lista As New List(Of Bookmark)

        Public Function getByName(Name As String) As Object
            Dim b As Bookmark = Lista.Find(Function(m) m.Nombre = Name)
            If b Is Nothing Then Throw New COMException("No existe el marcador " & Name)
            Return b
        End Function
    End Class

    Public Class Bookmark
        Friend ReadOnly Nombre As String
        Friend Texto As String = ""
        Private ReadOnly _cambio As Action

        Friend Sub New(nombre As String, cambio As Action)
            Me.Nombre = nombre
            _cambio = cambio
        End Sub

        Public Function getAnchor() As TextRange
            Return New TextRange(Me)
        End Function

        Friend Sub Escribir(texto As String)
            Me.Texto = texto
            _cambio()
        End Sub
    End Class

    Public Class TextRange
        Private ReadOnly _bookmark As Bookmark

        Friend Sub New(bookmark As Bookmark)
            _bookmark = bookmark
        End Sub

        Public Property [String] As String
            Get
                Return _bookmark.Texto
            End Get
            Set(value As String)
                _bookmark.Escribir(value)
            End Set
        End Property

        Public Sub setString(aString As String)
            _bookmark.Escribir(aString)
        End Sub
    End Class

End Namespace
