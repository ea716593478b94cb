' Part of the stand-ins for Excel / Word (stubs/Office) and OpenOffice (stubs/OpenOffice), compiled
' into both: a sheet or text table as the report code fills it, the report templates those programs
' open, and the readable text file a shown document is written to.
' A template (013_IxdeVio/src/Plantillas) is a small XML file named like the .xls or .doc the code
' opens: <workbook> with a <sheet name="..."/> per sheet, or <document> with its <table name="..."/>
' and <bookmark name="..."/>, in order. The output file starts with "# <template name>", then per
' sheet or table a line "sheet|table <TAB> index <TAB> name" followed by one line per cell holding a
' value ("B13 <TAB> text"), and per bookmark "bookmark <TAB> name <TAB> text".
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Xml.Linq

Namespace StandIn

    ''' <summary>
    ''' A sheet or a text table: values and formats by 0-based row and column. Every change calls
    ''' Cambio, through which the document that holds it is written out once it is shown.
    ''' </summary>
    Friend Class Hoja
        Public Const MaxFila As Integer = 1048575
        Public Const MaxColumna As Integer = 16383

        Public Nombre As String
        Public Cambio As Action
        Private celdas As New Dictionary(Of Long, Celda)

        Private Class Celda
            Public Valor As Object
            Public ReadOnly Formatos As New Dictionary(Of String, Object)
        End Class

        Public Sub New(nombre As String)
            Me.Nombre = nombre
        End Sub

        Private Shared Function Clave(fila As Integer, columna As Integer) As Long
            Return CLng(fila) * 65536 + columna
        End Function

        Private Function Obtener(fila As Integer, columna As Integer) As Celda
            Dim c As Celda = Nothing
            If Not celdas.TryGetValue(Clave(fila, columna), c) Then
                c = New Celda()
                celdas(Clave(fila, columna)) = c
            End If
            Return c
        End Function

        Private Sub Avisar()
            If Cambio IsNot Nothing Then Cambio()
        End Sub

        Public Function Valor(fila As Integer, columna As Integer) As Object
            Dim c As Celda = Nothing
            If celdas.TryGetValue(Clave(fila, columna), c) Then Return c.Valor
            Return Nothing
        End Function

        Public Sub Escribir(fila As Integer, columna As Integer, valor As Object)
            Obtener(fila, columna).Valor = valor
            Avisar()
        End Sub

        ''' <summary>
        ''' Writes every cell of the area. An area of whole rows or columns is taken only as far as
        ''' the cells in use reach.
        ''' </summary>
        Public Sub Escribir(fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer, valor As Object)
            Recortar(fila1, columna1, fila2, columna2)
            For f As Integer = fila1 To fila2
                For c As Integer = columna1 To columna2
                    Obtener(f, c).Valor = valor
                Next
            Next
            Avisar()
        End Sub

        Public Function Formato(fila As Integer, columna As Integer, nombre As String) As Object
            Dim c As Celda = Nothing
            Dim v As Object = Nothing
            If celdas.TryGetValue(Clave(fila, columna), c) AndAlso c.Formatos.TryGetValue(nombre, v) Then Return v
            Return Nothing
        End Function

        Public Sub DarFormato(fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer, nombre As String, valor As Object)
            Recortar(fila1, columna1, fila2, columna2)
            For f As Integer = fila1 To fila2
                For c As Integer = columna1 To columna2
                    Obtener(f, c).Formatos(nombre) = valor
                Next
            Next
            Avisar()
        End Sub

        Private Sub Recortar(fila1 As Integer, columna1 As Integer, ByRef fila2 As Integer, ByRef columna2 As Integer)
            If fila2 = MaxFila Then fila2 = Math.Max(fila1, Ultima(True))
            If columna2 = MaxColumna Then columna2 = Math.Max(columna1, Ultima(False))
        End Sub

        Private Function Ultima(filas As Boolean) As Integer
            Dim u As Integer = 0
            For Each k As Long In celdas.Keys
                u = Math.Max(u, CInt(If(filas, k \ 65536, k Mod 65536)))
            Next
            Return u
        End Function

        ''' <summary>
        ''' Inserts (cuantas &gt; 0) or removes (cuantas &lt; 0) rows or columns at desde: the ones
        ''' after them move down or right, or up or left.
        ''' </summary>
        Public Sub Desplazar(filas As Boolean, desde As Integer, cuantas As Integer)
            Dim nuevas As New Dictionary(Of Long, Celda)
            For Each par As KeyValuePair(Of Long, Celda) In celdas
                Dim f As Integer = CInt(par.Key \ 65536)
                Dim c As Integer = CInt(par.Key Mod 65536)
                Dim p As Integer = If(filas, f, c)
                If p >= desde Then
                    If cuantas < 0 AndAlso p < desde - cuantas Then Continue For
                    p += cuantas
                End If
                If filas Then f = p Else c = p
                nuevas(Clave(f, c)) = par.Value
            Next
            celdas = nuevas
            Avisar()
        End Sub

        ''' <summary>
        ''' One line per cell holding a value, by row then column: its name (A1) and its text.
        ''' </summary>
        Public Sub EscribirEn(w As TextWriter)
            Dim claves As New List(Of Long)(celdas.Keys)
            claves.Sort()
            For Each k As Long In claves
                Dim texto As String = Archivos.Texto(celdas(k).Valor)
                If texto <> "" Then w.WriteLine(Archivos.NombreCelda(CInt(k \ 65536), CInt(k Mod 65536)) & vbTab & texto)
            Next
        End Sub
    End Class

    Friend Module Archivos

        ''' <summary>
        ''' The path as this system writes it: backslashes become the separator where that is "/".
        ''' </summary>
        Public Function Ruta(texto As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Return texto.Replace("\"c, "/"c)
            Return texto
        End Function

        Public Function LeerPlantilla(archivo As String) As XElement
            Return XDocument.Load(Ruta(archivo)).Root
        End Function

        ''' <summary>
        ''' Writes the document to the folder that the environment variable names (by default
        ''' &lt;temp&gt;/carpeta), in a file named after its template plus ".txt".
        ''' </summary>
        Public Sub Guardar(variable As String, carpeta As String, nombre As String, escribir As Action(Of TextWriter))
            Dim destino As String = Environment.GetEnvironmentVariable(variable)
            If String.IsNullOrEmpty(destino) Then destino = Path.Combine(Path.GetTempPath(), carpeta)
            Directory.CreateDirectory(destino)
            Using w As New StreamWriter(Path.Combine(destino, nombre & ".txt"), False, New UTF8Encoding(False))
                w.WriteLine("# " & nombre)
                escribir(w)
            End Using
        End Sub

        ''' <summary>
        ''' A value as the output file shows it: dates as yyyy-MM-dd (with the time when it has
        ''' one), numbers in invariant form; tabs, line breaks and backslashes escaped.
        ''' </summary>
        Public Function Texto(valor As Object) As String
            Dim s As String
            If valor Is Nothing OrElse TypeOf valor Is DBNull Then
                s = ""
            ElseIf TypeOf valor Is Date Then
                Dim d As Date = CDate(valor)
                s = d.ToString(If(d.TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
            ElseIf TypeOf valor Is IFormattable Then
                s = DirectCast(valor, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Else
                s = valor.ToString()
            End If
            Return s.Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
        End Function

        Public Function NombreColumna(columna As Integer) As String
            Dim s As String = ""
            Dim n As Integer = columna + 1
            While n > 0
                s = ChrW(AscW("A"c) + (n - 1) Mod 26) & s
                n = (n - 1) \ 26
            End While
            Return s
        End Function

        Public Function NombreCelda(fila As Integer, columna As Integer) As String
            Return NombreColumna(columna) & (fila + 1).ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The 0-based column of letters (A is 0).
        ''' </summary>
        Public Function NumeroColumna(letras As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In letras.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n - 1
        End Function

        ''' <summary>
        ''' Reads an address such as B13, $B$13:$F$20, E:G (whole columns) or 16:500 (whole rows)
        ''' as 0-based first and last row and column.
        ''' </summary>
        Public Sub LeerDireccion(direccion As String, ByRef fila1 As Integer, ByRef columna1 As Integer, ByRef fila2 As Integer, ByRef columna2 As Integer)
            Dim partes As String() = direccion.Replace("$", "").Trim().Split(":"c)
            LeerParte(partes(0), fila1, columna1, True)
            LeerParte(partes(partes.Length - 1), fila2, columna2, False)
        End Sub

        Private Sub LeerParte(parte As String, ByRef fila As Integer, ByRef columna As Integer, inicio As Boolean)
            Dim i As Integer = 0
            While i < parte.Length AndAlso Char.IsLetter(parte(i))
                i += 1
            End While
            If i = 0 Then
                columna = If(inicio, 0, Hoja.MaxColumna)
            Else
                columna = NumeroColumna(parte.Substring(0, i))
            End If
            If i = parte.Length Then
                fila = If(inicio, 0, Hoja.MaxFila)
            Else
                fila = Integer.Parse(parte.Substring(i), CultureInfo.InvariantCulture) - 1
            End If
        End Sub
    End Module

End Namespace
