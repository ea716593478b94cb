Option Compare Text

Imports BELDETOR.Command.Placa.IntercambiarTiemposAlimentacion
Imports BELDETOR.Dto
Imports BELDETOR.Dto.Placa

Partial Public Class frmIntercambiarTA
    Inherits AbstractForm

#Region "Load"
    Private Sub frmIntercambiarTA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' One command returns both the developed minutas and the regimes, so the form loads with a
        ' single query.
        Dim placaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd As PlacaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd = ObtenerCmdInformacionInicial()

        Dim listaMinutas As List(Of Pca_MinutaDesarrolladaDto) = placaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd.GetResultMinutasDesarrolladas()
        LlenarDataGridViewMinutasDesarrolladas(listaMinutas)

        Dim listaRegimenesAlimenticios As List(Of Pca_CatRegimenAlimenticioDto) = placaObtenerMinutasDesarrolladasRegimenesIntTieAliCmd.GetResultRegimenesAlimenticios()
        LlenarComboBoxRegimenesAlimenticios(listaRegimenesAlimenticios)

        ' Por default las listas de horario y menu se inicializan vacias
        btnGuardarCambiosTA.Enabled = False
        btnLimpiar.Enabled = False
        btnGuardarCambiosMD.Enabled = False
    End Sub
#End Region

#Region "Seleccion Regimen Alimenticio"
    Private Sub cbxRegimenes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxRegimenes.SelectedIndexChanged
        ' This assumes an item is selected, because a Nothing SelectedItem fails on the key read.
        Dim cveCatRegimenAlimenticio As Short = CType(Me.cbxRegimenes.SelectedItem, Pca_CatRegimenAlimenticioDto).iCveCatRegimenAlimenticio


        ' Desmarca el menu intercambiado en una planeacion posterior.
        For numeroMinuta As Integer = 1 To 40
            DesmarcarMenuIntercambioMinutaDesarrollada(numeroMinuta, "Desayuno")
            DesmarcarMenuIntercambioMinutaDesarrollada(numeroMinuta, "Comida")
            DesmarcarMenuIntercambioMinutaDesarrollada(numeroMinuta, "Merienda")
        Next

        ' Si hay algun regimen select
        If cveCatRegimenAlimenticio > 0 Then
            Dim placaObtenerHorariosMenusIntercambiosRegimenCmd As PlacaObtenerHorariosMenusIntercambiosRegimenCmd = ObtenerCmdHorariosMenusIntercambiosRegimenAlimenticio(cveCatRegimenAlimenticio)

            ' Obtiene los horarios de los tiempos de alimentacion
            _listaHorariosAlimentacionRegimen = placaObtenerHorariosMenusIntercambiosRegimenCmd.GetResultHorariosAlimentacion()
            LlenarComboBoxTiemposAlimentacion(_listaHorariosAlimentacionRegimen)

            ' Guardar la lista de Menus para ocuparlo en otro metodo
            _listaMenusRegimen = placaObtenerHorariosMenusIntercambiosRegimenCmd.GetResultMenus()

            ' Guardar la lista de intercambios de TA en el plan actual
            _listaIntercambiosTAPlanActual = placaObtenerHorariosMenusIntercambiosRegimenCmd.GetResultIntercambiosTiemposAlimentacion()
            For Each intercambioRegimen As Pca_IntercambioTiempoAlimentacionDto In _listaIntercambiosTAPlanActual
                ' iNumeroMinuta must have a value, because .Value throws on an empty nullable.
                MarcarMenuIntercambioMinutaDesarrollada(intercambioRegimen.Pca_MinutaDesarrolladaDto.iNumeroMinuta.Value, intercambioRegimen.Pca_HorarioAlimentacionDto.Pca_CatTiempoAlimentacionDto.cDescripcion, intercambioRegimen.Pca_MenuDto.iConsecutivo)
            Next

            ' Setting SelectedIndex raises the meal-time handler when the index changes, which
            ' locks and unlocks the menus for the first meal time.
            If cbxTiemposAlimentacion.Items.Count > 0 Then
                cbxTiemposAlimentacion.SelectedIndex = 0
            End If
        Else
            ' Si no hay regimen seleccionado poner la lista de horarios vacia
            LlenarComboBoxTiemposAlimentacion(New List(Of Pca_HorarioAlimentacionDto))
        End If

    End Sub
#End Region

#Region "Seleccion Tiempos Alimentacion"

    Private Sub cbxTiemposAlimentacion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxTiemposAlimentacion.SelectedIndexChanged
        ' A SelectedValue of Nothing converts to 0 and takes the clearing branch.
        Dim cveCatTiempoAlimentacion As Integer = CType(Me.cbxTiemposAlimentacion.SelectedValue, Integer)

        ' Every menu is reset just below, so no earlier pick can remain held.
        _numeroActualMenuBloqueado = 0

        ' Desbloquear menu servido que se habia bloqueado anteriormente
        For numeroMenuInteractivo As Integer = 1 To 40
            ' Every menu from 1 to 40 gets True first, so each meal-time change starts from the
            ' same state. The False calls below then override it.
            BloquearDesbloquearMenu(numeroMenuInteractivo, True)
        Next


        ' Bloquear los menus que ya tienen intercambio
        For Each filaDataGridView As DataGridViewRow In dgvMinutasDesarrolladas.Rows
            ' Column 1 must hold a number in every row, because an empty cell fails the CInt
            ' below.
            Dim valor As String = CStr(filaDataGridView.Cells(1).Value)
            BloquearDesbloquearMenu(CInt(valor), False)
        Next


        ' Si hay algun tiempo de alimentacion select
        If cveCatTiempoAlimentacion <> 0 Then
            ' Llena los Menus de el Tiempo de Alimentacion + Regimen Alimenticio seleccionados con la lista de menus consultada previamente
            LlenarTableLayoutPanelMenus(cveCatTiempoAlimentacion)

            ' Bloquea los Menus Interactivos que no se van a usar para el Intercambio
            Dim placaObtenerMenusServidosPlaneacionAnteriorCmd As PlacaObtenerMenusServidosPlaneacionAnteriorCmd = ObtenerMenusServidosPlaneacionAnteriorl(cveCatTiempoAlimentacion)

            ' Desbloquea los menus que se deben usar para los intercambios por ser secuencia en la planeacion original
            Dim listaMenusSecuenciaPlaneacionAnterior As List(Of Pca_MenuDto) = placaObtenerMenusServidosPlaneacionAnteriorCmd.GetResultMenusServidosPlaneacionInmediataAnteriorSecuencia()
            For Each menu1 As Pca_MenuDto In listaMenusSecuenciaPlaneacionAnterior
                BloquearDesbloquearMenu(menu1.iConsecutivo, False)
            Next
            Dim listaMenusNoSecuenciaPlaneacionAnterior As List(Of Pca_MenuDto) = placaObtenerMenusServidosPlaneacionAnteriorCmd.GetResultMenusServidosPlaneacionInmediataAnteriorNoSecuencia()
            For Each menu2 As Pca_MenuDto In listaMenusNoSecuenciaPlaneacionAnterior
                BloquearDesbloquearMenu(menu2.iConsecutivo, False)
            Next

            ' Desbloquea los menus que se deben usar para los intercambios por ser previos
            For Each intercambio As Pca_IntercambioTiempoAlimentacionDto In From intercambio1 As Pca_IntercambioTiempoAlimentacionDto In _listaIntercambiosTAPlanActual
                                                                                            Where intercambio1.Pca_HorarioAlimentacionDto.Pca_CatTiempoAlimentacionDto.iCveCatTiempoAlimentacion = cveCatTiempoAlimentacion
                BloquearDesbloquearMenu(intercambio.Pca_MenuDto.iConsecutivo, False)
            Next

            ' Si ya se tiene un servicio seleccionado que se va a marcar el TA para intercambiar, remarcar los menus despues del refresh
            If dgvMinutasDesarrolladas.SelectedRows.Count > 0 Then
                Dim numeroMinutaSeleccionada As Integer = Convert.ToInt32(dgvMinutasDesarrolladas.SelectedRows(0).Cells(1).Value)
                ' The reset above wiped the marks of the selected minuta, so they are drawn again
                ' here.
                RemarcarMenuMinuta(numeroMinutaSeleccionada)
            End If

        Else
            ' Limpiar los valores de los label que contienen la informacion de los menus
            LimpiarControlesInformacionMenus()
        End If

        ' Saving stays off until a menu is double-clicked for the new meal time.
        btnGuardarCambiosTA.Enabled = False

        Me.tlpMenus.Select()
        Me.tlpMenus.Focus()
    End Sub

#End Region

#Region "Double Click - Menu Disponible"
    Private Sub lblPlatillosMenu_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPlatillosMenu1.DoubleClick, lblPlatillosMenu2.DoubleClick, lblPlatillosMenu3.DoubleClick, lblPlatillosMenu4.DoubleClick, lblPlatillosMenu5.DoubleClick, lblPlatillosMenu6.DoubleClick, lblPlatillosMenu7.DoubleClick, lblPlatillosMenu8.DoubleClick, lblPlatillosMenu9.DoubleClick, lblPlatillosMenu10.DoubleClick, lblPlatillosMenu11.DoubleClick, lblPlatillosMenu12.DoubleClick, lblPlatillosMenu13.DoubleClick, lblPlatillosMenu14.DoubleClick, lblPlatillosMenu15.DoubleClick, lblPlatillosMenu16.DoubleClick, lblPlatillosMenu17.DoubleClick, lblPlatillosMenu18.DoubleClick, lblPlatillosMenu19.DoubleClick, lblPlatillosMenu20.DoubleClick, lblPlatillosMenu21.DoubleClick, lblPlatillosMenu22.DoubleClick, lblPlatillosMenu23.DoubleClick, lblPlatillosMenu24.DoubleClick, lblPlatillosMenu25.DoubleClick, lblPlatillosMenu26.DoubleClick, lblPlatillosMenu27.DoubleClick, lblPlatillosMenu28.DoubleClick, lblPlatillosMenu29.DoubleClick, lblPlatillosMenu30.DoubleClick, lblPlatillosMenu31.DoubleClick, lblPlatillosMenu32.DoubleClick, lblPlatillosMenu33.DoubleClick, lblPlatillosMenu34.DoubleClick, lblPlatillosMenu35.DoubleClick, lblPlatillosMenu36.DoubleClick, lblPlatillosMenu37.DoubleClick, lblPlatillosMenu38.DoubleClick, lblPlatillosMenu39.DoubleClick, lblPlatillosMenu40.DoubleClick
        ' The pick is accepted only when both a regime and a meal time with a key above 0 are
        ' selected.
        If (CType(cbxRegimenes.SelectedValue, Integer) > 0 And cbxTiemposAlimentacion.SelectedValue > 0) Then
            ' Frees the menu set by the previous double-click, so only one picked menu is held at
            ' a time. The value 0 means no pick is pending.
            If _numeroActualMenuBloqueado > 0 Then
                BloquearDesbloquearMenu(_numeroActualMenuBloqueado, True)
            End If

            ' Clears the mark this meal time left on the selected minuta before the new pick is
            ' applied.
            DesmarcarMenuIntercambioMinutaDesarrollada(_numeroActualMinutaSeleccionada, CType(cbxTiemposAlimentacion.SelectedItem, Pca_BaseDto(Of Integer)).Descripcion)

            ' Reads the menu number from the label name after the 16-character prefix
            ' "lblPlatillosMenu". A 17-character name has a one-digit suffix, otherwise two
            ' digits, so "lblPlatillosMenu7" gives 7 and "lblPlatillosMenu23" gives 23. Renaming
            ' these labels breaks this.
            _numeroActualMenuBloqueado = CInt(CType(sender, Label).Name.Substring(16, CType(IIf(CType(sender, Label).Name.Length = 17, 1, 2), Integer)))
            BloquearDesbloquearMenu(_numeroActualMenuBloqueado, False)

            _btnGuardarCambiosTA.Enabled = True
        Else
            MsgBox("Selecciones un Régimen Alimenticio y un Tiempo de alimentación Valido", MsgBoxStyle.Exclamation, "Validación")
        End If
    End Sub

#End Region

End Class
