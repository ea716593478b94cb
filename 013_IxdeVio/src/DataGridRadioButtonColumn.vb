Option Strict On
Option Explicit On 

Imports System.Windows.Forms

''' <summary>
''' Designer-backed user control; InitializeComponent only creates the components container.
''' </summary>
Friend Class DataGridRadioButtonColumn

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

End Class
