Public Class NoKeyUpCombo
    Inherits System.Windows.Forms.ComboBox

    ''' <summary>
    ''' The Win32 key-release message code.
    ''' </summary>
    Private WM_KEYUP As Integer = &H101

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        MyBase.New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()

        'Necesario para permitir la característica del Diseñador de Windows Forms
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    Protected Overloads Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Key-release messages never reach the base handler, so KeyUp never fires. Every other
        ' message passes through.
        If m.Msg = WM_KEYUP Then
            Return
        Else
            MyBase.WndProc(m)
        End If

    End Sub

End Class
