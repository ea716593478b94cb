' Builds and refreshes the form's grid of numbered menu slots. It fills the feeding-time combo
' box, writes each menu's dishes and kilocalorie total for one schedule, and recolors number
' labels to show the selected menu or an exchanged menu. Every control is reached through
' Controls.Find with a name prefix plus a number, and Single requires exactly one match, so
' designer control names must follow that pattern. Selection highlighting depends on
' _numeroActualMinutaSeleccionada, which keeps the last highlighted number between calls. Option
' Compare Text makes the Select Case matches on meal names case-insensitive.
Option Compare Text

Imports BELDETOR.Dto.Placa
Imports BELDETOR.Dto

Partial Public Class frmIntercambiarTA
    Inherits AbstractForm

#Region "Constants"

#End Region

#Region " Atributos "

#End Region

#Region " Métodos "

    ''' <summary>
    ''' Binds one item per schedule to the combo box. The item's Id is the schedule key and its text
    ''' is the feeding-time description.
    ''' </summary>
    Private Sub LlenarComboBoxTiemposAlimentacion(horariosAlimentacion As List(Of Pca_HorarioAlimentacionDto))
        Dim tiemposAlimentacion As New List(Of Pca_BaseDto(Of Integer))
        For Each horarioAlimentacion In horariosAlimentacion
            Dim tiempoAlimentacion As New Pca_BaseDto(Of Integer)
            tiempoAlimentacion.Id = horarioAlimentacion.iCveHorarioAlimentacion
            tiempoAlimentacion.Descripcion = horarioAlimentacion.Pca_CatTiempoAlimentacionDto.cDescripcion
            tiemposAlimentacion.Add(tiempoAlimentacion)
        Next
        ' The prompt item has Id 0 and is inserted at index 0, so the combo shows it first and an
        ' Id of 0 marks the prompt rather than a schedule.
        Dim seleccionar As New Pca_BaseDto(Of Integer)
        seleccionar.Id = 0
        seleccionar.Descripcion = "Seleccionar..."
        tiemposAlimentacion.Insert(0, seleccionar)

        ' ValueMember and DisplayMember are set before DataSource, so the binding uses them as
        ' soon as the list is attached.
        Me.cbxTiemposAlimentacion.ValueMember = "Id"
        Me.cbxTiemposAlimentacion.DisplayMember = "Descripcion"
        Me.cbxTiemposAlimentacion.DataSource = tiemposAlimentacion
    End Sub

    Private Sub LimpiarControlesInformacionMenus()
        ' Resets all 40 slots to the unselected red-on-white style, with no dishes and zero
        ' kilocalories. Single throws if a slot's control is missing or duplicated.
        For i = 1 To 40
            Me.tlpMenus.Controls.Find(NombreLblNumeroMenu & i, True).Single.ForeColor = Color.FromArgb(192, 0, 0)
            Me.tlpMenus.Controls.Find(NombreLblNumeroMenu & i, True).Single.BackColor = Color.White
            Me.tlpMenus.Controls.Find(NombreLblPlatillosMenu & i, True).Single.Text = String.Empty
            Me.tlpMenus.Controls.Find(NombreLblKilocaloriasMenu & i, True).Single.Text = "Kilocalorías: 0"
        Next
    End Sub

    Public Sub RemarcarMenuMinuta(iNumeroMinuta As Integer)
        ' A value of 0 means nothing is highlighted yet. Otherwise the previous label goes back to
        ' red on white before the new one is inverted.
        If _numeroActualMinutaSeleccionada > 0 Then
            Me.tlpMenus.Controls.Find(NombreLblNumeroMenu & _numeroActualMinutaSeleccionada, True).Single.ForeColor = Color.FromArgb(192, 0, 0)
            Me.tlpMenus.Controls.Find(NombreLblNumeroMenu & _numeroActualMinutaSeleccionada, True).Single.BackColor = Color.White
        End If
        _numeroActualMinutaSeleccionada = iNumeroMinuta
        Me.tlpMenus.Controls.Find(NombreLblNumeroMenu & _numeroActualMinutaSeleccionada, True).Single.BackColor = Color.FromArgb(192, 0, 0)
        Me.tlpMenus.Controls.Find(NombreLblNumeroMenu & _numeroActualMinutaSeleccionada, True).Single.ForeColor = Color.White
    End Sub

    Private Sub MarcarMenuIntercambioMinutaDesarrollada(numeroMenu As Integer, tiempoAlimentacion As String, menuIntercambio As Integer)
        Dim nombreControl As String = String.Empty
        ' A meal name outside these three leaves the prefix empty, so the lookup then searches for
        ' the bare number.
        Select Case tiempoAlimentacion
            Case "Desayuno"
                nombreControl = NombreLblNumeroMenuIntercambiadoDesayuno
            Case "Comida"
                nombreControl = NombreLblNumeroMenuIntercambiadoComida
            Case "Merienda"
                nombreControl = NombreLblNumeroMenuIntercambiadoMerienda
        End Select
        nombreControl &= numeroMenu
        ' The integer menu number is converted to text for the label.
        Me.tlpMenus.Controls.Find(nombreControl, True).Single.Text = menuIntercambio
        Me.tlpMenus.Controls.Find(nombreControl, True).Single.ForeColor = Color.White
        Me.tlpMenus.Controls.Find(nombreControl, True).Single.BackColor = Color.FromArgb(0, 192, 0)
    End Sub

    Private Sub DesmarcarMenuIntercambioMinutaDesarrollada(numeroMenu As Integer, tiempoAlimentacion As String)
        Dim nombreControl As String = String.Empty
        Select Case tiempoAlimentacion
            Case "Desayuno"
                nombreControl = NombreLblNumeroMenuIntercambiadoDesayuno
            Case "Comida"
                nombreControl = NombreLblNumeroMenuIntercambiadoComida
            Case "Merienda"
                nombreControl = NombreLblNumeroMenuIntercambiadoMerienda
        End Select
        nombreControl &= numeroMenu
        Me.tlpMenus.Controls.Find(nombreControl, True).Single.Text = String.Empty
        Me.tlpMenus.Controls.Find(nombreControl, True).Single.ForeColor = Color.FromArgb(0, 192, 0)
        Me.tlpMenus.Controls.Find(nombreControl, True).Single.BackColor = Color.White
    End Sub

    Private Sub LlenarTableLayoutPanelMenus(iCveHorarioAlimentacion As Integer)
        For Each menu As Pca_MenuDto In _listaMenusRegimen
            ' Keeps only the dishes served at the requested schedule, so each slot shows one
            ' feeding time.
            Dim listaMenuPlatillosDesarrollados = menu.Lista_Pca_MenuPlatilloDesarrollado.Where(Function(mpd) mpd.Pca_HorarioAlimentacionDto.iCveHorarioAlimentacion = iCveHorarioAlimentacion).ToList()
            Dim textoListadoPlatillosDesarrollados As String = String.Empty
            Dim totalKilocalorias As Decimal = 0

            For Each menuPlatilloDesarrollado In listaMenuPlatillosDesarrollados
                textoListadoPlatillosDesarrollados &= "• " & menuPlatilloDesarrollado.Pca_PlatilloDesarrolladoDto.Pca_CatPlatilloDto.cDescripcion & vbCr
                For Each porcion In menuPlatilloDesarrollado.Pca_PlatilloDesarrolladoDto.Lista_Pca_PorcionIngredienteDto
                    ' For example, dCantidad 0.15, dKilocalorias 200 and iGramos 100 give
                    ' 0.15*1000*200/100 = 300. An iGramos of 0 makes this Decimal division throw.
                    Dim kilocaloriasPorcion As Decimal = (((porcion.dCantidad * 1000) * porcion.Pca_IngredienteDto.dKilocalorias) / porcion.Pca_IngredienteDto.iGramos)
                    totalKilocalorias += kilocaloriasPorcion
                Next
            Next

            ' iConsecutivo selects the slot, so a menu whose number has no matching label makes
            ' Single throw.
            Me.tlpMenus.Controls.Find(NombreLblPlatillosMenu & menu.iConsecutivo, True).Single.Text = textoListadoPlatillosDesarrollados
            Me.tlpMenus.Controls.Find(NombreLblKilocaloriasMenu & menu.iConsecutivo, True).Single.Text = "Kilocalorías: " & totalKilocalorias.ToString("f2")
        Next
    End Sub

    Private Sub BloquearDesbloquearMenu(numeroMenu As Integer, bloqueado As Boolean)
        ' The flag is assigned directly to Enabled on the panel found by prefix and menu number.
        Me.tlpMenus.Controls.Find(NombreTlpMenu & numeroMenu, True).Single().Enabled = bloqueado
    End Sub

#End Region

End Class
