' Stand-in for Microsoft Excel as reached through its interop assembly (Microsoft.Office.Interop.Excel):
' only the types and members that 009 (Util.Reports) and 013 call. Border and Borders are declared by
' 013 itself (Microsoft/Office/Interop/Excel/Excel.vb), so a range's borders are RangeBorders and
' RangeBorder here. A workbook opens a report template (the XML form read by Hojas.vb); once the
' application is made visible, each workbook is written, and written again after every change, to
' <OFFICE_OUTPUT_DIR, by default temp/Office>/<template name>.txt.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports StandIn

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly _workbooks As Workbooks
        Private _visible As Boolean

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>
        ''' Showing the application shows its workbooks: each is written out, and from then on
        ''' after every change.
        ''' </summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each libro As Workbook In _workbooks.Lista
                        libro.Guardar()
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored but never read in this stub, so nothing here ever prompts; Excel asks about
        ''' unsaved work when alerts are on.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True

        ''' <summary>
        ''' Quitting closes every workbook; what was written and not saved is dropped.
        ''' </summary>
        Public Sub Quit()
            ' Quit here only empties the workbook list, while Excel itself also shuts the
            ' application down.
            _workbooks.Lista.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Lista As New List(Of Workbook)
        Private ReadOnly _application As Application

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Workbook
            Get
                ' A name with no open workbook gives Nothing in this stub, whereas Excel raises an
                ' error.
                If TypeOf Index Is String Then Return Lista.Find(Function(l) String.Equals(l.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return Lista(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>
        ''' UpdateLinks and ReadOnly are ignored in this stub; Excel honours both.
        ''' </summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
            Dim libro As New Workbook(_application, Filename)
            Lista.Add(libro)
            Return libro
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _application As Application
        Private ReadOnly _worksheets As New Sheets()
        Private ReadOnly _name As String

        Friend Sub New(application As Application, archivo As String)
            _application = application
            _name = Path.GetFileName(Archivos.Ruta(archivo))
            For Each e As XElement In Archivos.LeerPlantilla(archivo).Elements("sheet")
                _worksheets.Lista.Add(New Worksheet(Me, e.@name))
            Next
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _application
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _worksheets
            End Get
        End Property

        Friend Sub Cambio()
            If _application.Visible Then Guardar()
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored and nothing is written on close, whereas Excel saves the workbook
        ''' when SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            _application.Workbooks.Lista.Remove(Me)
        End Sub

        Friend Sub Guardar()
            Archivos.Guardar("OFFICE_OUTPUT_DIR", "Office", _name,
                Sub(w)
                    For i As Integer = 0 To _worksheets.Lista.Count - 1
                        w.WriteLine("sheet" & vbTab & i & vbTab & _worksheets.Lista(i).Name)
                        _worksheets.Lista(i).Hoja.EscribirEn(w)
                    Next
                End Sub)
        End Sub
    End Class

    Public Class Sheets
        Friend ReadOnly Lista As New List(Of Worksheet)

        ''' <summary>
        ''' A sheet by its 1-based position or by its name.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    Dim hoja As Worksheet = Lista.Find(Function(h) String.Equals(h.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If hoja Is Nothing Then Throw New COMException("No existe la hoja " & CStr(Index))
                    Return hoja
                End If
                Return Lista(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Interface _Worksheet
        ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
        Sub [Select](Optional Replace As Object = Nothing)
    End Interface

    Public Class Worksheet
        Implements _Worksheet

        Friend ReadOnly Hoja As Hoja
        Private ReadOnly _workbook As Workbook

        Friend Sub New(libro As Workbook, nombre As String)
            _workbook = libro
            Hoja = New Hoja(nombre)
            Hoja.Cambio = AddressOf libro.Cambio
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Hoja.Nombre
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return _workbook.Application
            End Get
        End Property

        Public Property Visible As Object = True

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0, 0, StandIn.Hoja.MaxFila, StandIn.Hoja.MaxColumna)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 0, 0, StandIn.Hoja.MaxFila, StandIn.Hoja.MaxColumna, True)
            End Get
        End Property

        ''' <summary>
        ''' The cell or area of an address (B13, B13:F20, E:G, 16:500), or the area that spans
        ''' two addresses or ranges.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range Implements _Worksheet.Range
            Get
                Dim r1 As Range = Area(Cell1)
                If Cell2 Is Nothing OrElse TypeOf Cell2 Is System.Reflection.Missing Then Return r1
                Dim r2 As Range = Area(Cell2)
                Return New Range(Me, Math.Min(r1.Fila1, r2.Fila1), Math.Min(r1.Columna1, r2.Columna1), Math.Max(r1.Fila2, r2.Fila2), Math.Max(r1.Columna2, r2.Columna2))
            End Get
        End Property

        Private Function Area(celda As Object) As Range
            If TypeOf celda Is Range Then Return DirectCast(celda, Range)
            Dim f1, c1, f2, c2 As Integer
            Archivos.LeerDireccion(CStr(celda), f1, c1, f2, c2)
            Return New Range(Me, f1, c1, f2, c2)
        End Function

        ''' <summary>
        ''' Empty in this stub: the sheet is not activated as it would be in Excel.
        ''' </summary>
        Public Sub [Select](Optional Replace As Object = Nothing) Implements _Worksheet.Select
        End Sub
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Fila1, Columna1, Fila2, Columna2 As Integer
        Private ReadOnly _filas As Boolean

        Friend Sub New(hoja As Worksheet, fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer, Optional filas As Boolean = False)
            Me.Sheet = hoja
            Me.Fila1 = fila1
            Me.Columna1 = columna1
            Me.Fila2 = fila2
            Me.Columna2 = columna2
            _filas = filas
        End Sub

        Private ReadOnly Property Datos As Hoja
            Get
                Return Sheet.Hoja
            End Get
        End Property

        ''' <summary>
        ''' Of a sheet's Rows: the rows given by number or as "16:500". Otherwise: the cell at the
        ''' 1-based row and column (a number or letters) counted from this range's first cell.
        ''' Setting it sets that cell's value.
        ''' </summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim sinColumna As Boolean = ColumnIndex Is Nothing OrElse TypeOf ColumnIndex Is System.Reflection.Missing
                If _filas AndAlso sinColumna Then
                    Dim f1, c1, f2, c2 As Integer
                    Dim texto As String = Convert.ToString(RowIndex, CultureInfo.InvariantCulture)
                    Archivos.LeerDireccion(If(texto.Contains(":"), texto, texto & ":" & texto), f1, c1, f2, c2)
                    Return New Range(Sheet, f1, 0, f2, StandIn.Hoja.MaxColumna)
                End If
                Dim columna As Integer = 0
                If Not sinColumna Then
                    Dim texto As String = Convert.ToString(ColumnIndex, CultureInfo.InvariantCulture)
                    columna = If(Char.IsLetter(texto(0)), Archivos.NumeroColumna(texto), CInt(ColumnIndex) - 1)
                End If
                Dim fila As Integer = Fila1 + CInt(RowIndex) - 1
                Return New Range(Sheet, fila, Columna1 + columna, fila, Columna1 + columna)
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public Property Value(Optional RangeValueDataType As Object = Nothing) As Object
            Get
                ' Returns only the first cell's value, even for a larger range, whereas Excel
                ' returns a two-dimensional array.
                Return Datos.Valor(Fila1, Columna1)
            End Get
            Set(value As Object)
                If Fila1 = Fila2 AndAlso Columna1 = Columna2 Then
                    Datos.Escribir(Fila1, Columna1, value)
                Else
                    Datos.Escribir(Fila1, Columna1, Fila2, Columna2, value)
                End If
            End Set
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return Sheet.Application
            End Get
        End Property

        Friend Function Formato(nombre As String) As Object
            ' Reads the format of the range's first cell only; Excel gives Null when the cells'
            ' formats differ.
            Return Datos.Formato(Fila1, Columna1, nombre)
        End Function

        Friend Sub DarFormato(nombre As String, valor As Object)
            Datos.DarFormato(Fila1, Columna1, Fila2, Columna2, nombre, valor)
        End Sub

        Public ReadOnly Property Borders As RangeBorders
            Get
                Return New RangeBorders(Me)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public Property MergeCells As Object
            Get
                Return Formato("MergeCells")
            End Get
            Set(value As Object)
                DarFormato("MergeCells", value)
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return Formato("HorizontalAlignment")
            End Get
            Set(value As Object)
                DarFormato("HorizontalAlignment", value)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return Formato("VerticalAlignment")
            End Get
            Set(value As Object)
                DarFormato("VerticalAlignment", value)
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

        Public Property ReadingOrder As Object
            Get
                Return Formato("ReadingOrder")
            End Get
            Set(value As Object)
                DarFormato("ReadingOrder", value)
            End Set
        End Property

        ''' <summary>
        ''' Deletes whole rows (the rows below move up) or whole columns (those to the right move
        ''' left).
        ''' </summary>
        Public Function Delete(Optional Shift As Object = Nothing) As Object
            ' Shift is ignored and only whole rows or columns can be deleted, whereas Excel also
            ' deletes part of a range, shifting cells up or left.
            If _filas OrElse Columna2 = StandIn.Hoja.MaxColumna Then
                Datos.Desplazar(True, Fila1, -(Fila2 - Fila1 + 1))
            ElseIf Fila2 = StandIn.Hoja.MaxFila Then
                Datos.Desplazar(False, Columna1, -(Columna2 - Columna1 + 1))
            Else
                Throw New NotSupportedException("Solo se borran filas o columnas enteras.")
            End If
            Return True
        End Function

        ''' <summary>
        ''' Inserts as many empty rows as the range has, above it.
        ''' </summary>
        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            ' Only whole rows can be inserted, and Shift and CopyOrigin are ignored; Excel also
            ' inserts columns and partial ranges.
            If Not (_filas OrElse Columna2 = StandIn.Hoja.MaxColumna) Then Throw New NotSupportedException("Solo se insertan filas enteras.")
            Datos.Desplazar(True, Fila1, Fila2 - Fila1 + 1)
            Return True
        End Function

        Public Function [Select]() As Object
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Range.Borders (Border and Borders being 013's own declarations).
    ''' </summary>
    Public Class RangeBorders
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Default Public ReadOnly Property Item(Index As XlBordersIndex) As RangeBorder
            Get
                Return New RangeBorder(_range, Index)
            End Get
        End Property
    End Class

    Public Class RangeBorder
        Private ReadOnly _range As Range
        Private ReadOnly _nombre As String

        Friend Sub New(range As Range, indice As XlBordersIndex)
            _range = range
            _nombre = "Borders(" & CInt(indice) & ").LineStyle"
        End Sub

        Public Property LineStyle As Object
            Get
                Return _range.Formato(_nombre)
            End Get
            Set(value As Object)
                _range.DarFormato(_nombre, value)
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property Bold As Object
            Get
                Return _range.Formato("Font.Bold")
            End Get
            Set(value As Object)
                _range.DarFormato("Font.Bold", value)
            End Set
        End Property

        Public Property Italic As Object
            Get
                Return _range.Formato("Font.Italic")
            End Get
            Set(value As Object)
                _range.DarFormato("Font.Italic", value)
            End Set
        End Property

        Public Property Color As Object
            Get
                Return _range.Formato("Font.Color")
            End Get
            Set(value As Object)
                _range.DarFormato("Font.Color", value)
            End Set
        End Property

        Public Property ColorIndex As Object
            Get
                Return _range.Formato("Font.ColorIndex")
            End Get
            Set(value As Object)
                _range.DarFormato("Font.ColorIndex", value)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property ColorIndex As Object
            Get
                Return _range.Formato("Interior.ColorIndex")
            End Get
            Set(value As Object)
                _range.DarFormato("Interior.ColorIndex", value)
            End Set
        End Property
    End Class

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum Constants
        xlCenter = -4108
        xlRight = -4152
        xlContext = -5002
    End Enum

End Namespace
