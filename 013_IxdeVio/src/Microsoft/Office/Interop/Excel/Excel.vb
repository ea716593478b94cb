' Declares two Excel interfaces for COM interop, by their type-library GUIDs and as dual
' interfaces. Borders has a default indexer that takes an XlBordersIndex and returns a Border, and
' Border exposes LineStyle. Calls are dispatched through the DispIds given, 0 and 119.
Option Strict Off
Option Explicit On

Imports IxdeVio
Namespace Global.Microsoft.Office.Interop.Excel
<System.Runtime.InteropServices.ComImportAttribute(),System.Runtime.InteropServices.Guid("00020854-0000-0000-C000-000000000046"),System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface Border
	<System.Runtime.InteropServices.DispIdAttribute(119)> Property LineStyle() As Object
End Interface

<System.Runtime.InteropServices.ComImportAttribute(),System.Runtime.InteropServices.Guid("00020855-0000-0000-C000-000000000046"),System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)> _
Public Interface Borders
	<System.Runtime.InteropServices.DispIdAttribute(0)> Default ReadOnly Property _Default(<System.Runtime.InteropServices.In()> ByVal Index As XlBordersIndex) As Border
End Interface
End Namespace
