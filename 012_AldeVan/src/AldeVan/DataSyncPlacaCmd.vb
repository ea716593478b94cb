' Reads pending rows of twelve record types through their DAOs and copies each row into a sync DTO
' on a shared web-service proxy. It sends each filled list to the server at the address given to
' the constructor, then marks locally the rows the server reports back as executed.
' PerformOperation runs a fixed sequence, and each type passes through three steps: a Generar step
' fills the proxy's list, an Enviar step calls the matching proxy method and returns the server's
' reply, and an ActualizaStatus step converts each accepted reply item back to a local DTO for the
' DAO's sync update. The state shared across steps is the proxy instance reached through
' Instancia, which holds the lists, URL and progress bar, together with the inherited
' ExceptionList and validation errors that collect failures without stopping the run. The
' MandaMensaje event announces each type as it is sent.
Imports BELDETOR
Imports BELDETOR.Framework.Resources.HandlersXml
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Command
Imports BELDETOR.Dao
Imports BELDETOR.Dto
Imports BELDETOR.Dto.BDSIAGSync
Imports BELDETOR.Framework.Resources
Imports IxdeVio.Web.Service
Imports ProxySinc = IxdeVio.Web.Service.Proxy.Sincronizacion

Namespace AldeVan
    ''' <summary>
    ''' Command run through AbstractCmd that does all its work in PerformOperation; the other
    ''' overrides only give a name and fixed answers. Each record type has its own region holding
    ''' the same four methods. Adding a type therefore means adding a region plus a three-line block
    ''' in PerformOperation, and keeping the Generar mapping and the ConvertTo mapping in step with
    ''' each other.
    ''' </summary>
    Public Class DataSyncPlacaCmd
        Inherits BELDETOR.Command.AbstractCmd

        ''' <summary>
        ''' Server address handed to the proxy as UrlServer at the start of PerformOperation; no
        ''' other method of this class reads it.
        ''' </summary>
        Private strServer As String
        ''' <summary>
        ''' Progress bar handed to the proxy as PrgBarSync; this class only passes the reference on
        ''' and never sets its value itself.
        ''' </summary>
        Private prgBarSync As Windows.Forms.ProgressBar
        Private lblMsgAvance As Windows.Forms.Label

        ''' <summary>
        ''' Signature for MandaMensaje: a single text argument carrying the progress message.
        ''' </summary>
        Public Delegate Sub Mensaje(ByVal mensaje As String)
        ''' <summary>
        ''' Raised before each send with a Spanish description of the record type, and once more
        ''' with an empty text after all types are done. RaiseEvent calls handlers synchronously, so
        ''' a handler runs before the proxy call that follows it.
        ''' </summary>
        Public Event MandaMensaje As Mensaje

        ''' <summary>
        ''' Only stores references; nothing is queried or contacted until PerformOperation runs.
        ''' AddressServPlaCASync becomes the proxy's UrlServer and barra its progress bar.
        ''' </summary>
        Public Sub New(ByVal AddressServPlaCASync As String, ByVal barra As Windows.Forms.ProgressBar, ByVal msgAvance As Windows.Forms.Label)
            strServer = AddressServPlaCASync
            prgBarSync = barra
            lblMsgAvance = msgAvance
            ' Sets the inherited bIsEncrypted flag on every instance; this class does not read the
            ' flag again.
            bIsEncrypted = True
        End Sub

        ''' <summary>
        ''' The command takes no arguments; its inputs are the constructor values and the rows the
        ''' DAOs select.
        ''' </summary>
        Protected Overrides Function GetArgumentString() As String
            Return ""
        End Function

        Protected Overrides Function GetName() As String
            Return "DataSyncPlacaCmd"
        End Function

        ''' <summary>
        ''' Reported as non-transactional to AbstractCmd. The DAOs are still built with the
        ''' inherited sqlConnection and sqlTransaction pair.
        ''' </summary>
        Protected Overrides Function IsTransactional() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' No precondition is checked here; an empty table simply leads PerformOperation to skip
        ''' that type's send.
        ''' </summary>
        Protected Overrides Function IsValidInput() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Runs the twelve record types in a fixed order. For each type, the send and the status
        ''' update happen only when the Generar step left rows in the proxy list, so a type with
        ''' nothing pending costs no server call and raises no message. A failure in one type is
        ''' recorded, and the sequence goes on with the next type. Each type comes after the types
        ''' in this list whose keys it copies. For example, Censo carries iCveConcentradoRaciones
        ''' and comes after ConcentradoRaciones, and ControlFrutasMinutaDesarrollada carries
        ''' iCveMinutaDesarrollada_Detalle and comes after that detail type.
        ''' </summary>
        Protected Overrides Function PerformOperation() As Boolean
            ' Never changed below, so the method returns True; outcomes surface only through
            ' ExceptionList and AddValidationError.
            Dim isOk As Boolean = True
            ' Settings go on the shared proxy instance before any send. Each Enviar method reads
            ' Instancia again and relies on getting this same object, so moving these assignments
            ' below the first send would make that send use whatever URL and progress bar the
            ' instance held before.
            Dim ProxyCD = ProxySinc.EnvioInformacion.Instancia
            ProxyCD.PrgBarSync = prgBarSync
            ProxyCD.UrlServer = Me.strServer

            ' The decision uses the count of the proxy list itself, not the Boolean Generar
            ' returns. An exception inside Generar is recorded, and this check then decides by
            ' whatever rows had been added before it.
            GenerarListadoPca_ConcentradoRaciones()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_ConcentradoRaciones.Count > 0 Then
                ' The reply list, not the sent list, drives the status update: only items the
                ' server returns are marked or reported.
                Dim listPca_ConcentradoRaciones = EnviarPca_ConcentradoRaciones()
                ActualizaStatusEnvioPca_ConcentradoRaciones(listPca_ConcentradoRaciones)
            End If

            ' Censo rows carry iCveConcentradoRaciones, so this block follows the
            ' ConcentradoRaciones block.
            GenerarListadoPca_Censo()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_Censo.Count > 0 Then
                Dim listlistPca_Censo = EnviarPca_Censo()
                ActualizaStatusEnvioPca_Censo(listlistPca_Censo)
            End If

            ' Detail rows carry iCveCenso, so they go after the Censo block.
            GenerarListadoPca_Censo_Detalle()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Count > 0 Then
                Dim listlistPca_Censo_Detalle = EnviarPca_Censo_Detalle()
                ActualizaStatusEnvioPca_Censo_Detalle(listlistPca_Censo_Detalle)
            End If

            ' Providers are sent before OrdenCompra_Detalle, whose rows carry iCveCatProveedor.
            GenerarListadoPca_CatProveedor()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_CatProveedor.Count > 0 Then
                Dim listlistPca_CatProveedor = EnviarPca_CatProveedor()
                ActualizaStatusEnvioPca_CatProveedor(listlistPca_CatProveedor)
            End If

            ' Orders are sent before both OrdenCompra_Detalle and MinutaDesarrollada, which each
            ' carry iCveOrdenCompra.
            GenerarListadoPca_OrdenCompra()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Count > 0 Then
                Dim listlistPca_OrdenCompra = EnviarPca_OrdenCompra()
                ActualizaStatusEnvioPca_OrdenCompra(listlistPca_OrdenCompra)
            End If

            ' Detail lines carry both iCveOrdenCompra and iCveCatProveedor, so they come after
            ' both of those blocks.
            GenerarListadoPca_OrdenCompra_Detalle()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_OrdenCompra_Detalle.Count > 0 Then
                Dim listPca_OrdenCompra_Detalle = EnviarPca_OrdenCompra_Detalle()
                ActualizaStatusEnvioPca_OrdenCompra_Detalle(listPca_OrdenCompra_Detalle)
            End If

            ' MinutaDesarrollada rows carry iCveConcentradoRaciones and iCveOrdenCompra, both sent
            ' in earlier blocks.
            GenerarListadoPca_MinutaDesarrollada()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada.Count > 0 Then
                Dim listPca_MinutaDesarrollada = EnviarPca_MinutaDesarrollada()
                ActualizaStatusEnvioPca_MinutaDesarrollada(listPca_MinutaDesarrollada)
            End If

            ' Detail rows carry iCveMinutaDesarrollada, so this block follows the
            ' MinutaDesarrollada block.
            GenerarListadoPca_MinutaDesarrollada_Detalle()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada_Detalle.Count > 0 Then
                Dim listPca_MinutaDesarrollada_Detalle = EnviarPca_MinutaDesarrollada_Detalle()
                ActualizaStatusEnvioPca_MinutaDesarrollada_Detalle(listPca_MinutaDesarrollada_Detalle)
            End If

            ' Rows carry iCveMinutaDesarrollada, which is also sent earlier in the sequence.
            GenerarListadoPca_IntercambioTiempoAlimentacion()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_IntercambioTiempoAlimentacion.Count > 0 Then
                Dim listPca_IntercambioTiempoAlimentacion = EnviarPca_IntercambioTiempoAlimentacion()
                ActualizaStatusEnvioPca_IntercambioTiempoAlimentacion(listPca_IntercambioTiempoAlimentacion)
            End If

            ' Rows carry iCveMinutaDesarrollada_Detalle, so this block comes after the minuta
            ' detail block.
            GenerarListadoPca_ControlFrutasMinutaDesarrollada()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_ControlFrutasMinutaDesarrollada.Count > 0 Then
                Dim listPca_ControlFrutasMinutaDesarrollada = EnviarPca_ControlFrutasMinutaDesarrollada()
                ActualizaStatusEnvioPca_ControlFrutasMinutaDesarrollada(listPca_ControlFrutasMinutaDesarrollada)
            End If

            ' Stock details are sent before MovimientosStock, whose rows carry
            ' iCveStockAlimentosDetalle.
            GenerarListadoPca_StockAlimentos_Detalle()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Count > 0 Then
                Dim listPca_StockAlimentos_Detalle = EnviarPca_StockAlimentos_Detalle()
                ActualizaStatusEnvioPca_StockAlimentos_Detalle(listPca_StockAlimentos_Detalle)
            End If

            ' Last type in the sequence; it depends on the stock detail block just above it.
            GenerarListadoPca_MovimientosStock()
            If ProxySinc.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Count > 0 Then
                Dim listPca_MovimientosStock = EnviarPca_MovimientosStock()
                ActualizaStatusEnvioPca_MovimientosStock(listPca_MovimientosStock)
            End If

            ' Raised even when no type had rows to send, so a handler always receives this final
            ' empty text.
            RaiseEvent MandaMensaje("")

            Return isOk
        End Function

#Region "Pla.C.A."

#Region "Pla.C.A. - Pca_ConcentradoRaciones"

        ''' <summary>
        ''' Genera el listado de Pca_ConcentradoRaciones para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_ConcentradoRaciones() As Boolean
            ' Clears the proxy list, selects rows through SEARCH_PCA_CONCENTRADO_RACIONES_SYNC and
            ' copies ten fields of each into a new sync DTO. It returns True after the loop. After
            ' a caught exception, control reaches End Function and VB returns the Boolean default,
            ' False. Because Clear runs first, a failure in the query leaves the list empty and
            ' PerformOperation skips the send. A failure partway through the loop leaves the rows
            ' already added, and those rows are still sent.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_ConcentradoRaciones As New Dto.Pca_ConcentradoRacionesDto
            Dim dao As Pca_ConcentradoRacionesDao
            Try
                ' The code treats Instancia as one shared object whose lists outlive a single
                ' call, so without this Clear, rows from an earlier run would be sent again.
                ProxySinc.EnvioInformacion.Instancia.DatosPca_ConcentradoRaciones.Clear()
                ' The DAO shares the command's connection and transaction, the same pair used
                ' later by ActualizaStatusEnvioPca_ConcentradoRaciones.
                dao = New Pca_ConcentradoRacionesDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_CONCENTRADO_RACIONES_SYNC()
                Dim dtowsPca_ConcentradoRaciones As BDSIAGSync.Pca_ConcentradoRacionesDtoSync
                ' A new sync object is created for each row. Reusing one instance would add the
                ' same reference over and over, and every list entry would end up holding the last
                ' row's values.
                For Each dtoPca_ConcentradoRaciones In result

                    dtowsPca_ConcentradoRaciones = New BDSIAGSync.Pca_ConcentradoRacionesDtoSync
                    dtowsPca_ConcentradoRaciones.iCveConcentradoRaciones = dtoPca_ConcentradoRaciones.iCveConcentradoRaciones
                    ' Local properties without a prefix map to sync properties with an s prefix.
                    ' Because the names differ, each field is matched by hand here and again in
                    ' reverse in ConvertToPca_ConcentradoRacionesDto.
                    dtowsPca_ConcentradoRaciones.sCveNumeroUnidad = dtoPca_ConcentradoRaciones.CveNumeroUnidad
                    dtowsPca_ConcentradoRaciones.sCveDelegacion = dtoPca_ConcentradoRaciones.CveDelegacion
                    dtowsPca_ConcentradoRaciones.sCveEsquema = dtoPca_ConcentradoRaciones.CveEsquema
                    dtowsPca_ConcentradoRaciones.sCveLocalidad = dtoPca_ConcentradoRaciones.CveLocalidad
                    ' The three dates are copied unchanged, without the 01/01/1900 substitution
                    ' that the MinutaDesarrollada and OrdenCompra_Detalle listings apply.
                    dtowsPca_ConcentradoRaciones.dFechaCreacion = dtoPca_ConcentradoRaciones.dFechaCreacion
                    dtowsPca_ConcentradoRaciones.dFechaInicio = dtoPca_ConcentradoRaciones.dFechaInicio
                    dtowsPca_ConcentradoRaciones.dFechaFin = dtoPca_ConcentradoRaciones.dFechaFin
                    dtowsPca_ConcentradoRaciones.bPlaneado = dtoPca_ConcentradoRaciones.bPlaneado
                    dtowsPca_ConcentradoRaciones.bAutomatico = dtoPca_ConcentradoRaciones.bAutomatico

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_ConcentradoRaciones.Add(dtowsPca_ConcentradoRaciones)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de ConcentradoRaciones
        ''' </summary>
        Private Function EnviarPca_ConcentradoRaciones() As List(Of Dto.BDSIAGSync.Pca_ConcentradoRacionesDtoSync)
            ' Raises the progress message, then asks the proxy to send the list filled by
            ' GenerarListadoPca_ConcentradoRaciones. The proxy method takes no argument, so it
            ' must run after the Generar step. The result starts as an empty list, so if the call
            ' throws, the caller receives zero items and the status step updates nothing.
            Dim envioOk As Boolean = False
            Dim resultEPca_ConcentradoRaciones As New List(Of Dto.BDSIAGSync.Pca_ConcentradoRacionesDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Concentrado de Raciones Pla.C.A.")
            Try
                resultEPca_ConcentradoRaciones = Proxy.EnvioPca_ConcentradoRaciones()
            Catch ex As System.Net.WebException
                ObtieneError(ex)
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
            Return resultEPca_ConcentradoRaciones
        End Function

        ''' <summary>
        ''' Reverses the Generar mapping field by field, using the values in the server's reply
        ''' item. The UPDATE therefore receives the key and fields as the server returned them, not
        ''' as they were read locally. A field added in one direction must also be added in the
        ''' other.
        ''' </summary>
        Private Function ConvertToPca_ConcentradoRacionesDto(ByVal dtows As Dto.BDSIAGSync.Pca_ConcentradoRacionesDtoSync) As Dto.Pca_ConcentradoRacionesDto
            Dim dtoPca_ConcentradoRaciones As New Dto.Pca_ConcentradoRacionesDto

            dtoPca_ConcentradoRaciones.iCveConcentradoRaciones = dtows.iCveConcentradoRaciones
            dtoPca_ConcentradoRaciones.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_ConcentradoRaciones.CveDelegacion = dtows.sCveDelegacion
            dtoPca_ConcentradoRaciones.CveEsquema = dtows.sCveEsquema
            dtoPca_ConcentradoRaciones.CveLocalidad = dtows.sCveLocalidad
            dtoPca_ConcentradoRaciones.dFechaCreacion = dtows.dFechaCreacion
            dtoPca_ConcentradoRaciones.dFechaInicio = dtows.dFechaInicio
            dtoPca_ConcentradoRaciones.dFechaFin = dtows.dFechaFin
            dtoPca_ConcentradoRaciones.bPlaneado = dtows.bPlaneado
            dtoPca_ConcentradoRaciones.bAutomatico = dtows.bAutomatico

            Return dtoPca_ConcentradoRaciones
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_ConcentradoRaciones(ByVal listPca_ConcentradoRaciones As List(Of Dto.BDSIAGSync.Pca_ConcentradoRacionesDtoSync)) As Boolean
            ' Walks the server's reply. An item with bEjecutado set is converted and passed to
            ' UPDATE_PCA_CONCENTRADO_RACIONES_SYNC. An item without it adds the server's sMensaje
            ' to ExceptionList and stays unmarked. Each update has its own Try, so one failing row
            ' does not stop the rest. Example: a reply of 5 items with 4 executed gives 4 updates
            ' and 1 ExceptionList entry. The result is always True.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_ConcentradoRacionesDao(Me.sqlConnection, Me.sqlTransaction)
            ' Rows that were sent but are missing from the reply are neither updated nor reported.
            For Each dtoCentroCosto In listPca_ConcentradoRaciones
                If dtoCentroCosto.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_CONCENTRADO_RACIONES_SYNC(ConvertToPca_ConcentradoRacionesDto(dtoCentroCosto))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    ' The server's text for the rejected item is recorded as received; this class
                    ' adds no key or type name to it.
                    Me.ExceptionList.Add(New AbstractException(dtoCentroCosto.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_Censo"

        ''' <summary>
        ''' Genera el listado de Pca_Censo para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_Censo() As Boolean
            ' Same flow as the ConcentradoRaciones listing, here with seven fields: the key
            ' iCveCenso, the CveNumeroUnidad, CveDelegacion, CveEsquema and CveLocalidad values,
            ' the parent iCveConcentradoRaciones and bEditado. Like the other Generar methods, it
            ' returns True on success and False after a caught exception.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_Censo As New Dto.Pca_CensoDto
            Dim dao As Pca_CensoDao
            Try
                ' Cleared before the query, so a failing query leaves nothing of this type to
                ' send.
                ProxySinc.EnvioInformacion.Instancia.DatosPca_Censo.Clear()
                dao = New Pca_CensoDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_CENSO_SYNC()
                Dim dtowsPca_Censo As BDSIAGSync.Pca_CensoDtoSync
                For Each dtoPca_Censo In result

                    dtowsPca_Censo = New BDSIAGSync.Pca_CensoDtoSync
                    dtowsPca_Censo.iCveCenso = dtoPca_Censo.iCveCenso
                    dtowsPca_Censo.sCveNumeroUnidad = dtoPca_Censo.CveNumeroUnidad
                    dtowsPca_Censo.sCveDelegacion = dtoPca_Censo.CveDelegacion
                    dtowsPca_Censo.sCveEsquema = dtoPca_Censo.CveEsquema
                    dtowsPca_Censo.sCveLocalidad = dtoPca_Censo.CveLocalidad
                    ' Only the parent key is copied; the ConcentradoRaciones row it points to is
                    ' sent earlier in PerformOperation.
                    dtowsPca_Censo.iCveConcentradoRaciones = dtoPca_Censo.iCveConcentradoRaciones
                    dtowsPca_Censo.bEditado = dtoPca_Censo.bEditado

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_Censo.Add(dtowsPca_Censo)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de Censo
        ''' </summary>
        Private Function EnviarPca_Censo() As List(Of Dto.BDSIAGSync.Pca_CensoDtoSync)
            ' Unlike EnviarPca_ConcentradoRaciones, a single Catch hands every exception to
            ' ObtieneError, which separates web errors from the rest. The empty starting list
            ' makes a failed send look like an empty reply to ActualizaStatusEnvioPca_Censo.
            Dim envioOk As Boolean = False
            Dim resultEPca_Censo As New List(Of Dto.BDSIAGSync.Pca_CensoDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Censo Pla.C.A.")
            Try
                resultEPca_Censo = Proxy.EnvioPca_Censo()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_Censo
        End Function

        ''' <summary>
        ''' Maps the seven fields back for UPDATE_PCA_CENSO_SYNC, dropping the s prefix of the reply
        ''' properties on the way back.
        ''' </summary>
        Private Function ConvertToPca_CensoDto(ByVal dtows As Dto.BDSIAGSync.Pca_CensoDtoSync) As Dto.Pca_CensoDto
            Dim dtoPca_Censo As New Dto.Pca_CensoDto

            dtoPca_Censo.iCveCenso = dtows.iCveCenso
            dtoPca_Censo.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_Censo.CveDelegacion = dtows.sCveDelegacion
            dtoPca_Censo.CveEsquema = dtows.sCveEsquema
            dtoPca_Censo.CveLocalidad = dtows.sCveLocalidad
            dtoPca_Censo.iCveConcentradoRaciones = dtows.iCveConcentradoRaciones
            dtoPca_Censo.bEditado = dtows.bEditado

            Return dtoPca_Censo
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_Censo(ByVal listPca_Censo As List(Of Dto.BDSIAGSync.Pca_CensoDtoSync)) As Boolean
            ' Marks only the items whose bEjecutado is set; a rejected item adds its sMensaje and
            ' stays unmarked. Example: a reply of 2 items where neither was executed runs no
            ' update and adds 2 ExceptionList entries.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_CensoDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_Censo In listPca_Censo
                If dtoPca_Censo.bEjecutado Then
                    Try
                        ' The DAO receives a fresh local DTO built from the reply item, never the
                        ' row object read in GenerarListadoPca_Censo.
                        dao.UPDATE_PCA_CENSO_SYNC(ConvertToPca_CensoDto(dtoPca_Censo))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_Censo.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_Censo_Detalle"

        ''' <summary>
        ''' Genera el listado de Pca_Censo_Detalle para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_Censo_Detalle() As Boolean
            ' Builds the census detail list with eight fields per row: the key, the four Cve
            ' values, iCveCenso, iCveHorarioAlimentacion and iAsistencias, all copied without
            ' change.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_Censo_Detalle As New Dto.Pca_Censo_DetalleDto
            Dim dao As Pca_Censo_DetalleDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Clear()
                dao = New Pca_Censo_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_CENSO_DETALLE_SYNC()
                Dim dtowsPca_Censo_Detalle As BDSIAGSync.Pca_Censo_DetalleDtoSync
                ' For Each reuses the variable declared above as its loop variable, so each pass
                ' assigns the next search row to it.
                For Each dtoPca_Censo_Detalle In result

                    dtowsPca_Censo_Detalle = New BDSIAGSync.Pca_Censo_DetalleDtoSync
                    dtowsPca_Censo_Detalle.iCveCensoDetalle = dtoPca_Censo_Detalle.iCveCensoDetalle
                    dtowsPca_Censo_Detalle.sCveNumeroUnidad = dtoPca_Censo_Detalle.CveNumeroUnidad
                    dtowsPca_Censo_Detalle.sCveDelegacion = dtoPca_Censo_Detalle.CveDelegacion
                    dtowsPca_Censo_Detalle.sCveEsquema = dtoPca_Censo_Detalle.CveEsquema
                    dtowsPca_Censo_Detalle.sCveLocalidad = dtoPca_Censo_Detalle.CveLocalidad
                    ' iCveCenso links each detail to a Censo row sent in the previous block.
                    dtowsPca_Censo_Detalle.iCveCenso = dtoPca_Censo_Detalle.iCveCenso
                    dtowsPca_Censo_Detalle.iCveHorarioAlimentacion = dtoPca_Censo_Detalle.iCveHorarioAlimentacion
                    dtowsPca_Censo_Detalle.iAsistencias = dtoPca_Censo_Detalle.iAsistencias

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_Censo_Detalle.Add(dtowsPca_Censo_Detalle)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de Censo_Detalle
        ''' </summary>
        Private Function EnviarPca_Censo_Detalle() As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)
            ' Sends the list filled by GenerarListadoPca_Censo_Detalle. If that step ended before
            ' adding any row, PerformOperation never calls this method.
            Dim envioOk As Boolean = False
            Dim resultEPca_Censo_Detalle As New List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Censo Detalle Pla.C.A.")
            Try
                resultEPca_Censo_Detalle = Proxy.EnvioPca_Censo_Detalle()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_Censo_Detalle
        End Function

        ''' <summary>
        ''' Rebuilds a Pca_Censo_DetalleDto with the same eight fields for the sync update.
        ''' </summary>
        Private Function ConvertToPca_Censo_DetalleDto(ByVal dtows As Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync) As Dto.Pca_Censo_DetalleDto
            Dim dtoPca_Censo_Detalle As New Dto.Pca_Censo_DetalleDto

            dtoPca_Censo_Detalle.iCveCensoDetalle = dtows.iCveCensoDetalle
            dtoPca_Censo_Detalle.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_Censo_Detalle.CveDelegacion = dtows.sCveDelegacion
            dtoPca_Censo_Detalle.CveEsquema = dtows.sCveEsquema
            dtoPca_Censo_Detalle.CveLocalidad = dtows.sCveLocalidad
            dtoPca_Censo_Detalle.iCveCenso = dtows.iCveCenso
            dtoPca_Censo_Detalle.iCveHorarioAlimentacion = dtows.iCveHorarioAlimentacion
            dtoPca_Censo_Detalle.iAsistencias = dtows.iAsistencias

            Return dtoPca_Censo_Detalle
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_Censo_Detalle(ByVal listPca_Censo_Detalle As List(Of Dto.BDSIAGSync.Pca_Censo_DetalleDtoSync)) As Boolean
            ' Same status rule as the other types: bEjecutado decides between
            ' UPDATE_PCA_CENSO_DETALLE_SYNC and recording sMensaje. The DAO is created once and
            ' reused for every reply item.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_Censo_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_Censo_Detalle In listPca_Censo_Detalle
                If dtoPca_Censo_Detalle.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_CENSO_DETALLE_SYNC(ConvertToPca_Censo_DetalleDto(dtoPca_Censo_Detalle))
                    Catch ex As Exception
                        ' A database error on one detail is recorded with its message, and the
                        ' loop moves on to the next item.
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_Censo_Detalle.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_CatProveedor"

        ''' <summary>
        ''' Genera el listado de Pca_CatProveedor para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_CatProveedor() As Boolean
            ' Maps the provider catalog: the key, six text fields and bEliminado. Unlike every
            ' other type here, none of the CveNumeroUnidad, CveDelegacion, CveEsquema or
            ' CveLocalidad fields is copied.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_CatProveedor As New Dto.Pca_CatProveedorDto
            Dim dao As Pca_CatProveedorDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_CatProveedor.Clear()
                dao = New Pca_CatProveedorDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_CAT_PROVEEDOR_SYNC()
                Dim dtowsPca_CatProveedor As BDSIAGSync.Pca_CatProveedorDtoSync
                For Each dtoPca_CatProveedor In result

                    dtowsPca_CatProveedor = New BDSIAGSync.Pca_CatProveedorDtoSync
                    dtowsPca_CatProveedor.iCveCatProveedor = dtoPca_CatProveedor.iCveCatProveedor
                    ' Local properties with a c prefix map to sync properties with an s prefix;
                    ' ConvertToPca_CatProveedorDto reverses each pair.
                    dtowsPca_CatProveedor.sEmpresa = dtoPca_CatProveedor.cEmpresa
                    dtowsPca_CatProveedor.sRepresentante = dtoPca_CatProveedor.cRepresentante
                    dtowsPca_CatProveedor.sGiro = dtoPca_CatProveedor.cGiro
                    dtowsPca_CatProveedor.sRFC = dtoPca_CatProveedor.cRFC
                    dtowsPca_CatProveedor.sDomicilio = dtoPca_CatProveedor.cDomicilio
                    dtowsPca_CatProveedor.sCedEmpadronamiento = dtoPca_CatProveedor.cCedEmpadronamiento
                    ' bEliminado is sent like any other field, so flagged rows are still included
                    ' whenever the DAO search returns them.
                    dtowsPca_CatProveedor.bEliminado = dtoPca_CatProveedor.bEliminado

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_CatProveedor.Add(dtowsPca_CatProveedor)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de CatProveedor
        ''' </summary>
        Private Function EnviarPca_CatProveedor() As List(Of Dto.BDSIAGSync.Pca_CatProveedorDtoSync)
            ' After the send, a non-empty GetListExceptionSinc on the proxy adds one summary
            ' validation error that points the user to the log file; the individual entries are
            ' not copied into this command. Only this method, EnviarPca_OrdenCompra_Detalle and
            ' EnviarPca_MovimientosStock make that check.
            Dim envioOk As Boolean = False
            Dim resultEPca_CatProveedor As New List(Of Dto.BDSIAGSync.Pca_CatProveedorDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Catálogo Proovedor Pla.C.A.")
            Try
                resultEPca_CatProveedor = Proxy.EnvioPca_CatProveedor()
                ' Reached only when the send returned without throwing; on an exception, control
                ' jumps to the Catch and this check is skipped.
                If Proxy.GetListExceptionSinc.Count > 0 Then
                    AddValidationError("No se sincronizó la información de algunos Proveedores, favor de verificar el archivo Log.")
                End If
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_CatProveedor
        End Function

        ''' <summary>
        ''' Reverse mapping for UPDATE_PCA_CAT_PROVEEDOR_SYNC, turning the s-prefixed reply
        ''' properties back into the c-prefixed local ones.
        ''' </summary>
        Private Function ConvertToPca_CatProveedorDto(ByVal dtows As Dto.BDSIAGSync.Pca_CatProveedorDtoSync) As Dto.Pca_CatProveedorDto
            Dim dtoPca_CatProveedor As New Dto.Pca_CatProveedorDto

            dtoPca_CatProveedor.iCveCatProveedor = dtows.iCveCatProveedor
            dtoPca_CatProveedor.cEmpresa = dtows.sEmpresa
            dtoPca_CatProveedor.cRepresentante = dtows.sRepresentante
            dtoPca_CatProveedor.cGiro = dtows.sGiro
            dtoPca_CatProveedor.cRFC = dtows.sRFC
            dtoPca_CatProveedor.cDomicilio = dtows.sDomicilio
            dtoPca_CatProveedor.cCedEmpadronamiento = dtows.sCedEmpadronamiento
            dtoPca_CatProveedor.bEliminado = dtows.bEliminado

            Return dtoPca_CatProveedor
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_CatProveedor(ByVal listPca_CatProveedor As List(Of Dto.BDSIAGSync.Pca_CatProveedorDtoSync)) As Boolean
            ' Example: a reply of 3 providers where one has bEjecutado False gives 2 updates and 1
            ' ExceptionList entry. These sit alongside any summary error that
            ' EnviarPca_CatProveedor added from GetListExceptionSinc.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_CatProveedorDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_CatProveedor In listPca_CatProveedor
                If dtoPca_CatProveedor.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_CAT_PROVEEDOR_SYNC(ConvertToPca_CatProveedorDto(dtoPca_CatProveedor))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_CatProveedor.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_OrdenCompra"

        ''' <summary>
        ''' Genera el listado de Pca_OrdenCompra para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_OrdenCompra() As Boolean
            ' Copies nine fields per order: the key, the four Cve values, dFechaElaboracion,
            ' dFechaSurtido, iCveOpcionSurtido and bOrdenCerrada. Both dates go across unchanged,
            ' without the 01/01/1900 substitution applied in the detail listing.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_OrdenCompra As New Dto.Pca_OrdenCompraDto
            Dim dao As Pca_OrdenCompraDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Clear()
                dao = New Pca_OrdenCompraDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_ORDEN_COMPRA_SYNC()
                Dim dtowsPca_OrdenCompra As BDSIAGSync.Pca_OrdenCompraDtoSync
                For Each dtoPca_OrdenCompra In result

                    dtowsPca_OrdenCompra = New BDSIAGSync.Pca_OrdenCompraDtoSync
                    dtowsPca_OrdenCompra.iCveOrdenCompra = dtoPca_OrdenCompra.iCveOrdenCompra
                    dtowsPca_OrdenCompra.sCveNumeroUnidad = dtoPca_OrdenCompra.CveNumeroUnidad
                    dtowsPca_OrdenCompra.sCveDelegacion = dtoPca_OrdenCompra.CveDelegacion
                    dtowsPca_OrdenCompra.sCveEsquema = dtoPca_OrdenCompra.CveEsquema
                    dtowsPca_OrdenCompra.sCveLocalidad = dtoPca_OrdenCompra.CveLocalidad
                    dtowsPca_OrdenCompra.dFechaElaboracion = dtoPca_OrdenCompra.dFechaElaboracion
                    dtowsPca_OrdenCompra.dFechaSurtido = dtoPca_OrdenCompra.dFechaSurtido
                    dtowsPca_OrdenCompra.iCveOpcionSurtido = dtoPca_OrdenCompra.iCveOpcionSurtido
                    dtowsPca_OrdenCompra.bOrdenCerrada = dtoPca_OrdenCompra.bOrdenCerrada

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_OrdenCompra.Add(dtowsPca_OrdenCompra)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de OrdenCompra
        ''' </summary>
        Private Function EnviarPca_OrdenCompra() As List(Of Dto.BDSIAGSync.Pca_OrdenCompraDtoSync)
            ' No GetListExceptionSinc check is made here, so entries the proxy lists there during
            ' this send add no summary error. Rejected orders still show up through bEjecutado and
            ' sMensaje in ActualizaStatusEnvioPca_OrdenCompra.
            Dim envioOk As Boolean = False
            Dim resultEPca_OrdenCompra As New List(Of Dto.BDSIAGSync.Pca_OrdenCompraDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Orden de Compra Pla.C.A.")
            Try
                resultEPca_OrdenCompra = Proxy.EnvioPca_OrdenCompra()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_OrdenCompra
        End Function

        ''' <summary>
        ''' Rebuilds the nine order fields from the reply item for UPDATE_PCA_ORDEN_COMPRA_SYNC.
        ''' </summary>
        Private Function ConvertToPca_OrdenCompraDto(ByVal dtows As Dto.BDSIAGSync.Pca_OrdenCompraDtoSync) As Dto.Pca_OrdenCompraDto
            Dim dtoPca_OrdenCompra As New Dto.Pca_OrdenCompraDto

            dtoPca_OrdenCompra.iCveOrdenCompra = dtows.iCveOrdenCompra
            dtoPca_OrdenCompra.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_OrdenCompra.CveDelegacion = dtows.sCveDelegacion
            dtoPca_OrdenCompra.CveEsquema = dtows.sCveEsquema
            dtoPca_OrdenCompra.CveLocalidad = dtows.sCveLocalidad
            dtoPca_OrdenCompra.dFechaElaboracion = dtows.dFechaElaboracion
            dtoPca_OrdenCompra.dFechaSurtido = dtows.dFechaSurtido
            dtoPca_OrdenCompra.iCveOpcionSurtido = dtows.iCveOpcionSurtido
            dtoPca_OrdenCompra.bOrdenCerrada = dtows.bOrdenCerrada

            Return dtoPca_OrdenCompra
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_OrdenCompra(ByVal listPca_OrdenCompra As List(Of Dto.BDSIAGSync.Pca_OrdenCompraDtoSync)) As Boolean
            ' Orders marked here are independent of their detail lines, which are marked in their
            ' own block afterwards; an order can be updated while some of its lines stay unmarked.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_OrdenCompraDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_OrdenCompra In listPca_OrdenCompra
                If dtoPca_OrdenCompra.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_ORDEN_COMPRA_SYNC(ConvertToPca_OrdenCompraDto(dtoPca_OrdenCompra))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_OrdenCompra.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_OrdenCompra_Detalle"

        ''' <summary>
        ''' Genera el listado de Pca_OrdenCompra_Detalle para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_OrdenCompra_Detalle() As Boolean
            ' The widest mapping in the file. It covers the key, the four Cve values,
            ' iCveIngrediente, iCveCatIngredienteSustitucion and iCveCatFrutas, five weekday
            ' dates, eleven numeric amounts, cObservaciones, and the order and provider keys. Each
            ' weekday date that is empty or equal to DateTime.MinValue is replaced by 01/01/1900
            ' on the local row before being copied.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_OrdenCompra_Detalle As New Dto.Pca_OrdenCompra_DetalleDto
            Dim dao As Pca_OrdenCompra_DetalleDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_OrdenCompra_Detalle.Clear()
                dao = New Pca_OrdenCompra_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_ORDEN_COMPRA_DETALLE_SYNC()
                Dim dtowsPca_OrdenCompra_Detalle As BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync
                For Each dtoPca_OrdenCompra_Detalle In result

                    dtowsPca_OrdenCompra_Detalle = New BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync
                    dtowsPca_OrdenCompra_Detalle.iCveOrdenCompra_Detalle = dtoPca_OrdenCompra_Detalle.iCveOrdenCompra_Detalle
                    dtowsPca_OrdenCompra_Detalle.sCveNumeroUnidad = dtoPca_OrdenCompra_Detalle.CveNumeroUnidad
                    dtowsPca_OrdenCompra_Detalle.sCveDelegacion = dtoPca_OrdenCompra_Detalle.CveDelegacion
                    dtowsPca_OrdenCompra_Detalle.sCveEsquema = dtoPca_OrdenCompra_Detalle.CveEsquema
                    dtowsPca_OrdenCompra_Detalle.sCveLocalidad = dtoPca_OrdenCompra_Detalle.CveLocalidad
                    dtowsPca_OrdenCompra_Detalle.iCveIngrediente = dtoPca_OrdenCompra_Detalle.iCveIngrediente
                    dtowsPca_OrdenCompra_Detalle.iCveCatIngredienteSustitucion = dtoPca_OrdenCompra_Detalle.iCveCatIngredienteSustitucion
                    dtowsPca_OrdenCompra_Detalle.iCveCatFrutas = dtoPca_OrdenCompra_Detalle.iCveCatFrutas
                    ' Or does not short-circuit, so both tests run. With an empty nullable date
                    ' the equality yields Nothing, and Nothing Or True is True, so the empty case
                    ' still takes the branch. A date equal to DateTime.MinValue takes it through
                    ' the first test.
                    If (dtoPca_OrdenCompra_Detalle.dFechaUtilizacionLunes = DateTime.MinValue) Or (Not dtoPca_OrdenCompra_Detalle.dFechaUtilizacionLunes.HasValue) Then
                        ' 01/01/1900 reads the same in day-first and month-first cultures, so
                        ' Convert.ToDateTime yields January 1, 1900 under either order.
                        dtoPca_OrdenCompra_Detalle.dFechaUtilizacionLunes = Convert.ToDateTime("01/01/1900")
                    End If
                    ' Copied after the check, so the sync object never receives an empty or
                    ' DateTime.MinValue date for Monday.
                    dtowsPca_OrdenCompra_Detalle.dFechaUtilizacionLunes = dtoPca_OrdenCompra_Detalle.dFechaUtilizacionLunes
                    ' The same check repeats for each weekday; a new date field needs its own copy
                    ' of it before its assignment.
                    If (dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMartes = DateTime.MinValue) Or (Not dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMartes.HasValue) Then
                        dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMartes = Convert.ToDateTime("01/01/1900")
                    End If
                    dtowsPca_OrdenCompra_Detalle.dFechaUtilizacionMartes = dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMartes
                    If (dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMiercoles = DateTime.MinValue) Or (Not dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMiercoles.HasValue) Then
                        dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMiercoles = Convert.ToDateTime("01/01/1900")
                    End If
                    dtowsPca_OrdenCompra_Detalle.dFechaUtilizacionMiercoles = dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMiercoles
                    If (dtoPca_OrdenCompra_Detalle.dFechaUtilizacionJueves = DateTime.MinValue) Or (Not dtoPca_OrdenCompra_Detalle.dFechaUtilizacionJueves.HasValue) Then
                        dtoPca_OrdenCompra_Detalle.dFechaUtilizacionJueves = Convert.ToDateTime("01/01/1900")
                    End If
                    dtowsPca_OrdenCompra_Detalle.dFechaUtilizacionJueves = dtoPca_OrdenCompra_Detalle.dFechaUtilizacionJueves
                    If (dtoPca_OrdenCompra_Detalle.dFechaUtilizacionViernes = DateTime.MinValue) Or (Not dtoPca_OrdenCompra_Detalle.dFechaUtilizacionViernes.HasValue) Then
                        dtoPca_OrdenCompra_Detalle.dFechaUtilizacionViernes = Convert.ToDateTime("01/01/1900")
                    End If
                    dtowsPca_OrdenCompra_Detalle.dFechaUtilizacionViernes = dtoPca_OrdenCompra_Detalle.dFechaUtilizacionViernes
                    ' Local amounts carry a d prefix and the sync ones an n prefix; each value is
                    ' assigned directly, with no rounding or recalculation of the totals.
                    dtowsPca_OrdenCompra_Detalle.nCantidadLunes = dtoPca_OrdenCompra_Detalle.dCantidadLunes
                    dtowsPca_OrdenCompra_Detalle.nCantidadMartes = dtoPca_OrdenCompra_Detalle.dCantidadMartes
                    dtowsPca_OrdenCompra_Detalle.nCantidadMiercoles = dtoPca_OrdenCompra_Detalle.dCantidadMiercoles
                    dtowsPca_OrdenCompra_Detalle.nCantidadJueves = dtoPca_OrdenCompra_Detalle.dCantidadJueves
                    dtowsPca_OrdenCompra_Detalle.nCantidadViernes = dtoPca_OrdenCompra_Detalle.dCantidadViernes
                    dtowsPca_OrdenCompra_Detalle.nCantidadTotal = dtoPca_OrdenCompra_Detalle.dCantidadTotal
                    dtowsPca_OrdenCompra_Detalle.nCantidadPresentacion = dtoPca_OrdenCompra_Detalle.dCantidadPresentacion
                    dtowsPca_OrdenCompra_Detalle.nCantidadSurtida = dtoPca_OrdenCompra_Detalle.dCantidadSurtida
                    dtowsPca_OrdenCompra_Detalle.nCantidadRecibida = dtoPca_OrdenCompra_Detalle.dCantidadRecibida
                    dtowsPca_OrdenCompra_Detalle.nCostoUnitario = dtoPca_OrdenCompra_Detalle.dCostoUnitario
                    dtowsPca_OrdenCompra_Detalle.nCostoTotal = dtoPca_OrdenCompra_Detalle.dCostoTotal
                    dtowsPca_OrdenCompra_Detalle.sObservaciones = dtoPca_OrdenCompra_Detalle.cObservaciones
                    ' iCveOrdenCompra and iCveCatProveedor point to rows of the OrdenCompra and
                    ' CatProveedor blocks, both sent earlier.
                    dtowsPca_OrdenCompra_Detalle.iCveOrdenCompra = dtoPca_OrdenCompra_Detalle.iCveOrdenCompra
                    dtowsPca_OrdenCompra_Detalle.iCveCatProveedor = dtoPca_OrdenCompra_Detalle.iCveCatProveedor

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_OrdenCompra_Detalle.Add(dtowsPca_OrdenCompra_Detalle)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de OrdenCompra_Detalle
        ''' </summary>
        Private Function EnviarPca_OrdenCompra_Detalle() As List(Of Dto.BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync)
            ' Like the provider send, checks GetListExceptionSinc after the call and adds a single
            ' summary error for the whole detail list, however many entries the proxy recorded.
            Dim envioOk As Boolean = False
            Dim resultEPca_OrdenCompra_Detalle As New List(Of Dto.BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Orden de Compra Detalle Pla.C.A.")
            Try
                resultEPca_OrdenCompra_Detalle = Proxy.EnvioPca_OrdenCompra_Detalle()
                If Proxy.GetListExceptionSinc.Count > 0 Then
                    AddValidationError("No se sincronizó la información de algunos Detalles de Ordenes de Compra, favor de verificar el archivo Log.")
                End If
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_OrdenCompra_Detalle
        End Function

        ''' <summary>
        ''' Maps back every field, including the dates taken from the reply item. If the server
        ''' returns the dates it was sent, a date that was empty locally comes back as 01/01/1900,
        ''' and that is the value UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC receives.
        ''' </summary>
        Private Function ConvertToPca_OrdenCompra_DetalleDto(ByVal dtows As Dto.BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync) As Dto.Pca_OrdenCompra_DetalleDto
            Dim dtoPca_OrdenCompra_Detalle As New Dto.Pca_OrdenCompra_DetalleDto

            dtoPca_OrdenCompra_Detalle.iCveOrdenCompra_Detalle = dtows.iCveOrdenCompra_Detalle
            dtoPca_OrdenCompra_Detalle.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_OrdenCompra_Detalle.CveDelegacion = dtows.sCveDelegacion
            dtoPca_OrdenCompra_Detalle.CveEsquema = dtows.sCveEsquema
            dtoPca_OrdenCompra_Detalle.CveLocalidad = dtows.sCveLocalidad
            dtoPca_OrdenCompra_Detalle.iCveIngrediente = dtows.iCveIngrediente
            dtoPca_OrdenCompra_Detalle.iCveCatIngredienteSustitucion = dtows.iCveCatIngredienteSustitucion
            dtoPca_OrdenCompra_Detalle.iCveCatFrutas = dtows.iCveCatFrutas
            dtoPca_OrdenCompra_Detalle.dFechaUtilizacionLunes = dtows.dFechaUtilizacionLunes
            dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMartes = dtows.dFechaUtilizacionMartes
            dtoPca_OrdenCompra_Detalle.dFechaUtilizacionMiercoles = dtows.dFechaUtilizacionMiercoles
            dtoPca_OrdenCompra_Detalle.dFechaUtilizacionJueves = dtows.dFechaUtilizacionJueves
            dtoPca_OrdenCompra_Detalle.dFechaUtilizacionViernes = dtows.dFechaUtilizacionViernes
            dtoPca_OrdenCompra_Detalle.dCantidadLunes = dtows.nCantidadLunes
            dtoPca_OrdenCompra_Detalle.dCantidadMartes = dtows.nCantidadMartes
            dtoPca_OrdenCompra_Detalle.dCantidadMiercoles = dtows.nCantidadMiercoles
            dtoPca_OrdenCompra_Detalle.dCantidadJueves = dtows.nCantidadJueves
            dtoPca_OrdenCompra_Detalle.dCantidadViernes = dtows.nCantidadViernes
            dtoPca_OrdenCompra_Detalle.dCantidadTotal = dtows.nCantidadTotal
            dtoPca_OrdenCompra_Detalle.dCantidadPresentacion = dtows.nCantidadPresentacion
            dtoPca_OrdenCompra_Detalle.dCantidadSurtida = dtows.nCantidadSurtida
            dtoPca_OrdenCompra_Detalle.dCantidadRecibida = dtows.nCantidadRecibida
            dtoPca_OrdenCompra_Detalle.dCostoUnitario = dtows.nCostoUnitario
            dtoPca_OrdenCompra_Detalle.dCostoTotal = dtows.nCostoTotal
            dtoPca_OrdenCompra_Detalle.cObservaciones = dtows.sObservaciones
            dtoPca_OrdenCompra_Detalle.iCveOrdenCompra = dtows.iCveOrdenCompra
            dtoPca_OrdenCompra_Detalle.iCveCatProveedor = dtows.iCveCatProveedor

            Return dtoPca_OrdenCompra_Detalle
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_OrdenCompra_Detalle(ByVal listPca_OrdenCompra_Detalle As List(Of Dto.BDSIAGSync.Pca_OrdenCompra_DetalleDtoSync)) As Boolean
            ' Applies the bEjecutado rule to each detail line; a failed update for one line does
            ' not prevent the updates for the lines after it.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_OrdenCompra_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_OrdenCompra_Detalle In listPca_OrdenCompra_Detalle
                If dtoPca_OrdenCompra_Detalle.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_ORDEN_COMPRA_DETALLE_SYNC(ConvertToPca_OrdenCompra_DetalleDto(dtoPca_OrdenCompra_Detalle))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_OrdenCompra_Detalle.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_MinutaDesarrollada"

        ''' <summary>
        ''' Genera el listado de Pca_MinutaDesarrollada para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_MinutaDesarrollada() As Boolean
            ' Copies the key, the four Cve values, iNumeroMinuta, the parent keys
            ' iCveConcentradoRaciones and iCveOrdenCompra, two dates with the 01/01/1900
            ' substitution, bFrutaAsignada and iEstatusIntercambio.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_MinutaDesarrollada As New Dto.Pca_MinutaDesarrolladaDto
            Dim dao As Pca_MinutaDesarrolladaDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada.Clear()
                dao = New Pca_MinutaDesarrolladaDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_MINUTA_DESARROLLADA_SYNC()
                Dim dtowsPca_MinutaDesarrollada As BDSIAGSync.Pca_MinutaDesarrolladaDtoSync
                For Each dtoPca_MinutaDesarrollada In result

                    dtowsPca_MinutaDesarrollada = New BDSIAGSync.Pca_MinutaDesarrolladaDtoSync
                    dtowsPca_MinutaDesarrollada.iCveMinutaDesarrollada = dtoPca_MinutaDesarrollada.iCveMinutaDesarrollada
                    dtowsPca_MinutaDesarrollada.sCveNumeroUnidad = dtoPca_MinutaDesarrollada.CveNumeroUnidad
                    dtowsPca_MinutaDesarrollada.sCveDelegacion = dtoPca_MinutaDesarrollada.CveDelegacion
                    dtowsPca_MinutaDesarrollada.sCveEsquema = dtoPca_MinutaDesarrollada.CveEsquema
                    dtowsPca_MinutaDesarrollada.sCveLocalidad = dtoPca_MinutaDesarrollada.CveLocalidad
                    dtowsPca_MinutaDesarrollada.iNumeroMinuta = dtoPca_MinutaDesarrollada.iNumeroMinuta
                    dtowsPca_MinutaDesarrollada.iCveConcentradoRaciones = dtoPca_MinutaDesarrollada.iCveConcentradoRaciones
                    ' Same empty-or-MinValue rule as the weekday dates of the order details:
                    ' either case becomes 01/01/1900 before the copy.
                    If (dtoPca_MinutaDesarrollada.dFechaElaboracion = DateTime.MinValue) Or (Not dtoPca_MinutaDesarrollada.dFechaElaboracion.HasValue) Then
                        dtoPca_MinutaDesarrollada.dFechaElaboracion = Convert.ToDateTime("01/01/1900")
                    End If
                    dtowsPca_MinutaDesarrollada.dFechaElaboracion = dtoPca_MinutaDesarrollada.dFechaElaboracion
                    ' Checked separately from dFechaElaboracion, so one date can be replaced while
                    ' the other keeps its stored value.
                    If (dtoPca_MinutaDesarrollada.dFechaAplicacion = DateTime.MinValue) Or (Not dtoPca_MinutaDesarrollada.dFechaAplicacion.HasValue) Then
                        dtoPca_MinutaDesarrollada.dFechaAplicacion = Convert.ToDateTime("01/01/1900")
                    End If
                    dtowsPca_MinutaDesarrollada.dFechaAplicacion = dtoPca_MinutaDesarrollada.dFechaAplicacion
                    dtowsPca_MinutaDesarrollada.bFrutaAsignada = dtoPca_MinutaDesarrollada.bFrutaAsignada
                    dtowsPca_MinutaDesarrollada.iCveOrdenCompra = dtoPca_MinutaDesarrollada.iCveOrdenCompra
                    ' The local iEstatusIntercambio maps to tiEstatusIntercambio on the sync side;
                    ' ConvertToPca_MinutaDesarrolladaDto swaps this pair back.
                    dtowsPca_MinutaDesarrollada.tiEstatusIntercambio = dtoPca_MinutaDesarrollada.iEstatusIntercambio

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada.Add(dtowsPca_MinutaDesarrollada)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de MinutaDesarrollada
        ''' </summary>
        Private Function EnviarPca_MinutaDesarrollada() As List(Of Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync)
            ' The progress message reaches any MandaMensaje handler before the proxy call starts,
            ' so a handler shows the text while this send is still running.
            Dim envioOk As Boolean = False
            Dim resultEPca_MinutaDesarrollada As New List(Of Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Minuta Desarrollada Pla.C.A.")
            Try
                resultEPca_MinutaDesarrollada = Proxy.EnvioPca_MinutaDesarrollada()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_MinutaDesarrollada
        End Function

        ''' <summary>
        ''' Rebuilds the local DTO from the reply, including any 01/01/1900 placeholder dates that
        ''' the Generar step put in place of empty values.
        ''' </summary>
        Private Function ConvertToPca_MinutaDesarrolladaDto(ByVal dtows As Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync) As Dto.Pca_MinutaDesarrolladaDto
            Dim dtoPca_MinutaDesarrollada As New Dto.Pca_MinutaDesarrolladaDto

            dtoPca_MinutaDesarrollada.iCveMinutaDesarrollada = dtows.iCveMinutaDesarrollada
            dtoPca_MinutaDesarrollada.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_MinutaDesarrollada.CveDelegacion = dtows.sCveDelegacion
            dtoPca_MinutaDesarrollada.CveEsquema = dtows.sCveEsquema
            dtoPca_MinutaDesarrollada.CveLocalidad = dtows.sCveLocalidad
            dtoPca_MinutaDesarrollada.iNumeroMinuta = dtows.iNumeroMinuta
            dtoPca_MinutaDesarrollada.iCveConcentradoRaciones = dtows.iCveConcentradoRaciones
            dtoPca_MinutaDesarrollada.dFechaElaboracion = dtows.dFechaElaboracion
            dtoPca_MinutaDesarrollada.dFechaAplicacion = dtows.dFechaAplicacion
            dtoPca_MinutaDesarrollada.bFrutaAsignada = dtows.bFrutaAsignada
            dtoPca_MinutaDesarrollada.iCveOrdenCompra = dtows.iCveOrdenCompra
            dtoPca_MinutaDesarrollada.iEstatusIntercambio = dtows.tiEstatusIntercambio

            Return dtoPca_MinutaDesarrollada
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_MinutaDesarrollada(ByVal listPca_MinutaDesarrollada As List(Of Dto.BDSIAGSync.Pca_MinutaDesarrolladaDtoSync)) As Boolean
            ' Example: a reply of 10 minutas with 9 executed runs 9 calls to
            ' UPDATE_PCA_MINUTA_DESARROLLADA_SYNC and records 1 message.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_MinutaDesarrolladaDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_MinutaDesarrollada In listPca_MinutaDesarrollada
                If dtoPca_MinutaDesarrollada.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_MINUTA_DESARROLLADA_SYNC(ConvertToPca_MinutaDesarrolladaDto(dtoPca_MinutaDesarrollada))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_MinutaDesarrollada.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_MinutaDesarrollada_Detalle"

        ''' <summary>
        ''' Genera el listado de Pca_MinutaDesarrollada_Detalle para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_MinutaDesarrollada_Detalle() As Boolean
            ' Copies nineteen fields per detail row: keys, two quantities, iAsistentes, and two
            ' text fields. None of them is a date, so no placeholder substitution is needed here.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_MinutaDesarrollada_Detalle As New Dto.Pca_MinutaDesarrollada_DetalleDto
            Dim dao As Pca_MinutaDesarrollada_DetalleDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada_Detalle.Clear()
                dao = New Pca_MinutaDesarrollada_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC()
                Dim dtowsPca_MinutaDesarrollada_Detalle As BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync
                For Each dtoPca_MinutaDesarrollada_Detalle In result

                    dtowsPca_MinutaDesarrollada_Detalle = New BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync
                    dtowsPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada_Detalle = dtoPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada_Detalle
                    dtowsPca_MinutaDesarrollada_Detalle.sCveNumeroUnidad = dtoPca_MinutaDesarrollada_Detalle.CveNumeroUnidad
                    dtowsPca_MinutaDesarrollada_Detalle.sCveDelegacion = dtoPca_MinutaDesarrollada_Detalle.CveDelegacion
                    dtowsPca_MinutaDesarrollada_Detalle.sCveEsquema = dtoPca_MinutaDesarrollada_Detalle.CveEsquema
                    dtowsPca_MinutaDesarrollada_Detalle.sCveLocalidad = dtoPca_MinutaDesarrollada_Detalle.CveLocalidad
                    dtowsPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada = dtoPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada
                    dtowsPca_MinutaDesarrollada_Detalle.iCveMenuPlatilloDesarrollado = dtoPca_MinutaDesarrollada_Detalle.iCveMenuPlatilloDesarrollado
                    dtowsPca_MinutaDesarrollada_Detalle.iCveIngrediente = dtoPca_MinutaDesarrollada_Detalle.iCveIngrediente
                    dtowsPca_MinutaDesarrollada_Detalle.iCveCatIngredienteSustitucion = dtoPca_MinutaDesarrollada_Detalle.iCveCatIngredienteSustitucion
                    ' A local i-prefixed key maps to an si-prefixed sync property here and again
                    ' at the iCveCatTiempoAlimentacion line; the reverse mapping swaps both back.
                    dtowsPca_MinutaDesarrollada_Detalle.siCveCatRegimenAlimenticio = dtoPca_MinutaDesarrollada_Detalle.iCveCatRegimenAlimenticio
                    dtowsPca_MinutaDesarrollada_Detalle.iCveCatPlatillo = dtoPca_MinutaDesarrollada_Detalle.iCveCatPlatillo
                    dtowsPca_MinutaDesarrollada_Detalle.iCveHorarioAlimentacion = dtoPca_MinutaDesarrollada_Detalle.iCveHorarioAlimentacion
                    dtowsPca_MinutaDesarrollada_Detalle.siCveCatTiempoAlimentacion = dtoPca_MinutaDesarrollada_Detalle.iCveCatTiempoAlimentacion
                    dtowsPca_MinutaDesarrollada_Detalle.iCveMenu = dtoPca_MinutaDesarrollada_Detalle.iCveMenu
                    dtowsPca_MinutaDesarrollada_Detalle.nCantidadIngredienteOriginal = dtoPca_MinutaDesarrollada_Detalle.dCantidadIngredienteOriginal
                    dtowsPca_MinutaDesarrollada_Detalle.nCantidadIngredienteSustituido = dtoPca_MinutaDesarrollada_Detalle.dCantidadIngredienteSustituido
                    dtowsPca_MinutaDesarrollada_Detalle.iAsistentes = dtoPca_MinutaDesarrollada_Detalle.iAsistentes
                    ' cHoraProgramada is sent as the text stored locally; no time parsing happens
                    ' in this class.
                    dtowsPca_MinutaDesarrollada_Detalle.sHoraProgramada = dtoPca_MinutaDesarrollada_Detalle.cHoraProgramada
                    dtowsPca_MinutaDesarrollada_Detalle.sClasificacionReporteMinuta = dtoPca_MinutaDesarrollada_Detalle.cClasificacionReporteMinuta

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_MinutaDesarrollada_Detalle.Add(dtowsPca_MinutaDesarrollada_Detalle)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de MinutaDesarrollada_Detalle
        ''' </summary>
        Private Function EnviarPca_MinutaDesarrollada_Detalle() As List(Of Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)
            ' A send failure here leaves the detail rows unmarked locally even when the parent
            ' MinutaDesarrollada rows were marked in the previous block, because each type's
            ' status is updated independently.
            Dim envioOk As Boolean = False
            Dim resultEPca_MinutaDesarrollada_Detalle As New List(Of Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Minuta Desarrollada Detalle Pla.C.A.")
            Try
                resultEPca_MinutaDesarrollada_Detalle = Proxy.EnvioPca_MinutaDesarrollada_Detalle()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_MinutaDesarrollada_Detalle
        End Function

        ''' <summary>
        ''' Restores all nineteen fields, turning the si-, n- and s-prefixed reply properties back
        ''' into their local names.
        ''' </summary>
        Private Function ConvertToPca_MinutaDesarrollada_DetalleDto(ByVal dtows As Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync) As Dto.Pca_MinutaDesarrollada_DetalleDto
            Dim dtoPca_MinutaDesarrollada_Detalle As New Dto.Pca_MinutaDesarrollada_DetalleDto

            dtoPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada_Detalle = dtows.iCveMinutaDesarrollada_Detalle
            dtoPca_MinutaDesarrollada_Detalle.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_MinutaDesarrollada_Detalle.CveDelegacion = dtows.sCveDelegacion
            dtoPca_MinutaDesarrollada_Detalle.CveEsquema = dtows.sCveEsquema
            dtoPca_MinutaDesarrollada_Detalle.CveLocalidad = dtows.sCveLocalidad
            dtoPca_MinutaDesarrollada_Detalle.iCveMinutaDesarrollada = dtows.iCveMinutaDesarrollada
            dtoPca_MinutaDesarrollada_Detalle.iCveMenuPlatilloDesarrollado = dtows.iCveMenuPlatilloDesarrollado
            dtoPca_MinutaDesarrollada_Detalle.iCveIngrediente = dtows.iCveIngrediente
            dtoPca_MinutaDesarrollada_Detalle.iCveCatIngredienteSustitucion = dtows.iCveCatIngredienteSustitucion
            dtoPca_MinutaDesarrollada_Detalle.iCveCatRegimenAlimenticio = dtows.siCveCatRegimenAlimenticio
            dtoPca_MinutaDesarrollada_Detalle.iCveCatPlatillo = dtows.iCveCatPlatillo
            dtoPca_MinutaDesarrollada_Detalle.iCveHorarioAlimentacion = dtows.iCveHorarioAlimentacion
            dtoPca_MinutaDesarrollada_Detalle.iCveCatTiempoAlimentacion = dtows.siCveCatTiempoAlimentacion
            dtoPca_MinutaDesarrollada_Detalle.iCveMenu = dtows.iCveMenu
            dtoPca_MinutaDesarrollada_Detalle.dCantidadIngredienteOriginal = dtows.nCantidadIngredienteOriginal
            dtoPca_MinutaDesarrollada_Detalle.dCantidadIngredienteSustituido = dtows.nCantidadIngredienteSustituido
            dtoPca_MinutaDesarrollada_Detalle.iAsistentes = dtows.iAsistentes
            dtoPca_MinutaDesarrollada_Detalle.cHoraProgramada = dtows.sHoraProgramada
            dtoPca_MinutaDesarrollada_Detalle.cClasificacionReporteMinuta = dtows.sClasificacionReporteMinuta

            Return dtoPca_MinutaDesarrollada_Detalle
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_MinutaDesarrollada_Detalle(ByVal listPca_MinutaDesarrollada_Detalle As List(Of Dto.BDSIAGSync.Pca_MinutaDesarrollada_DetalleDtoSync)) As Boolean
            ' Marks each executed detail row through UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC.
            ' A rejected row leaves its sMensaje, and rows absent from the reply are left as they
            ' were.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_MinutaDesarrollada_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_MinutaDesarrollada_Detalle In listPca_MinutaDesarrollada_Detalle
                If dtoPca_MinutaDesarrollada_Detalle.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_MINUTA_DESARROLLADA_DETALLE_SYNC(ConvertToPca_MinutaDesarrollada_DetalleDto(dtoPca_MinutaDesarrollada_Detalle))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_MinutaDesarrollada_Detalle.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_IntercambioTiempoAlimentacion"

        ''' <summary>
        ''' Genera el listado de Pca_IntercambioTiempoAlimentacion para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_IntercambioTiempoAlimentacion() As Boolean
            ' Copies nine fields: the key, the four Cve values, iCveMinutaDesarrollada,
            ' iCveHorarioAlimentacion, iCveMenu and dFechaIntercambio.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_IntercambioTiempoAlimentacion As New Dto.Pca_IntercambioTiempoAlimentacionDto
            Dim dao As Pca_IntercambioTiempoAlimentacionDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_IntercambioTiempoAlimentacion.Clear()
                dao = New Pca_IntercambioTiempoAlimentacionDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC()
                Dim dtowsPca_IntercambioTiempoAlimentacion As BDSIAGSync.Pca_IntercambioTiempoAlimentacionDtoSync
                For Each dtoPca_IntercambioTiempoAlimentacion In result

                    dtowsPca_IntercambioTiempoAlimentacion = New BDSIAGSync.Pca_IntercambioTiempoAlimentacionDtoSync
                    dtowsPca_IntercambioTiempoAlimentacion.iCveIntercambioTiempoAlimentacion = dtoPca_IntercambioTiempoAlimentacion.iCveIntercambioTiempoAlimentacion
                    dtowsPca_IntercambioTiempoAlimentacion.sCveNumeroUnidad = dtoPca_IntercambioTiempoAlimentacion.CveNumeroUnidad
                    dtowsPca_IntercambioTiempoAlimentacion.sCveDelegacion = dtoPca_IntercambioTiempoAlimentacion.CveDelegacion
                    dtowsPca_IntercambioTiempoAlimentacion.sCveEsquema = dtoPca_IntercambioTiempoAlimentacion.CveEsquema
                    dtowsPca_IntercambioTiempoAlimentacion.sCveLocalidad = dtoPca_IntercambioTiempoAlimentacion.CveLocalidad
                    dtowsPca_IntercambioTiempoAlimentacion.iCveMinutaDesarrollada = dtoPca_IntercambioTiempoAlimentacion.iCveMinutaDesarrollada
                    dtowsPca_IntercambioTiempoAlimentacion.iCveHorarioAlimentacion = dtoPca_IntercambioTiempoAlimentacion.iCveHorarioAlimentacion
                    dtowsPca_IntercambioTiempoAlimentacion.iCveMenu = dtoPca_IntercambioTiempoAlimentacion.iCveMenu
                    ' dFechaIntercambio is copied unchanged; unlike the minuta dates, it gets no
                    ' placeholder when empty.
                    dtowsPca_IntercambioTiempoAlimentacion.dFechaIntercambio = dtoPca_IntercambioTiempoAlimentacion.dFechaIntercambio

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_IntercambioTiempoAlimentacion.Add(dtowsPca_IntercambioTiempoAlimentacion)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de IntercambioTiempoAlimentacion
        ''' </summary>
        Private Function EnviarPca_IntercambioTiempoAlimentacion() As List(Of Dto.BDSIAGSync.Pca_IntercambioTiempoAlimentacionDtoSync)
            ' Returns the proxy's list directly; the empty list created above is used only when
            ' the call throws.
            Dim envioOk As Boolean = False
            Dim resultEPca_IntercambioTiempoAlimentacion As New List(Of Dto.BDSIAGSync.Pca_IntercambioTiempoAlimentacionDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Intercambio de Tiempo de Alimentacion Pla.C.A.")
            Try
                resultEPca_IntercambioTiempoAlimentacion = Proxy.EnvioPca_IntercambioTiempoAlimentacion()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_IntercambioTiempoAlimentacion
        End Function

        ''' <summary>
        ''' Reverse mapping of the nine fields for UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC.
        ''' </summary>
        Private Function ConvertToPca_IntercambioTiempoAlimentacionDto(ByVal dtows As Dto.BDSIAGSync.Pca_IntercambioTiempoAlimentacionDtoSync) As Dto.Pca_IntercambioTiempoAlimentacionDto
            Dim dtoPca_IntercambioTiempoAlimentacion As New Dto.Pca_IntercambioTiempoAlimentacionDto

            dtoPca_IntercambioTiempoAlimentacion.iCveIntercambioTiempoAlimentacion = dtows.iCveIntercambioTiempoAlimentacion
            dtoPca_IntercambioTiempoAlimentacion.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_IntercambioTiempoAlimentacion.CveDelegacion = dtows.sCveDelegacion
            dtoPca_IntercambioTiempoAlimentacion.CveEsquema = dtows.sCveEsquema
            dtoPca_IntercambioTiempoAlimentacion.CveLocalidad = dtows.sCveLocalidad
            dtoPca_IntercambioTiempoAlimentacion.iCveMinutaDesarrollada = dtows.iCveMinutaDesarrollada
            dtoPca_IntercambioTiempoAlimentacion.iCveHorarioAlimentacion = dtows.iCveHorarioAlimentacion
            dtoPca_IntercambioTiempoAlimentacion.iCveMenu = dtows.iCveMenu
            dtoPca_IntercambioTiempoAlimentacion.dFechaIntercambio = dtows.dFechaIntercambio

            Return dtoPca_IntercambioTiempoAlimentacion
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_IntercambioTiempoAlimentacion(ByVal listPca_IntercambioTiempoAlimentacion As List(Of Dto.BDSIAGSync.Pca_IntercambioTiempoAlimentacionDtoSync)) As Boolean
            ' Same rule as the other types: executed items are updated one by one, each inside its
            ' own Try, and rejected items add their sMensaje.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_IntercambioTiempoAlimentacionDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_IntercambioTiempoAlimentacion In listPca_IntercambioTiempoAlimentacion
                If dtoPca_IntercambioTiempoAlimentacion.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_INTERCAMBIO_TIEMPO_ALIMENTACION_SYNC(ConvertToPca_IntercambioTiempoAlimentacionDto(dtoPca_IntercambioTiempoAlimentacion))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_IntercambioTiempoAlimentacion.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_ControlFrutasMinutaDesarrollada"

        ''' <summary>
        ''' Genera el listado de Pca_ControlFrutasMinutaDesarrollada para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_ControlFrutasMinutaDesarrollada() As Boolean
            ' Copies eight fields: the key, the four Cve values, iCveMinutaDesarrollada_Detalle,
            ' iCveCatFrutas and the proportion.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_ControlFrutasMinutaDesarrollada As New Dto.Pca_ControlFrutasMinutaDesarrolladaDto
            Dim dao As Pca_ControlFrutasMinutaDesarrolladaDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_ControlFrutasMinutaDesarrollada.Clear()
                dao = New Pca_ControlFrutasMinutaDesarrolladaDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC()
                Dim dtowsPca_ControlFrutasMinutaDesarrollada As BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync
                For Each dtoPca_ControlFrutasMinutaDesarrollada In result

                    dtowsPca_ControlFrutasMinutaDesarrollada = New BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync
                    dtowsPca_ControlFrutasMinutaDesarrollada.iCveControlFrutasMinutaDesarrollada = dtoPca_ControlFrutasMinutaDesarrollada.iCveControlFrutasMinutaDesarrollada
                    dtowsPca_ControlFrutasMinutaDesarrollada.sCveNumeroUnidad = dtoPca_ControlFrutasMinutaDesarrollada.CveNumeroUnidad
                    dtowsPca_ControlFrutasMinutaDesarrollada.sCveDelegacion = dtoPca_ControlFrutasMinutaDesarrollada.CveDelegacion
                    dtowsPca_ControlFrutasMinutaDesarrollada.sCveEsquema = dtoPca_ControlFrutasMinutaDesarrollada.CveEsquema
                    dtowsPca_ControlFrutasMinutaDesarrollada.sCveLocalidad = dtoPca_ControlFrutasMinutaDesarrollada.CveLocalidad
                    dtowsPca_ControlFrutasMinutaDesarrollada.iCveMinutaDesarrollada_Detalle = dtoPca_ControlFrutasMinutaDesarrollada.iCveMinutaDesarrollada_Detalle
                    dtowsPca_ControlFrutasMinutaDesarrollada.iCveCatFrutas = dtoPca_ControlFrutasMinutaDesarrollada.iCveCatFrutas
                    ' dProporcion maps to nProporcion and is copied as is, with no range check.
                    dtowsPca_ControlFrutasMinutaDesarrollada.nProporcion = dtoPca_ControlFrutasMinutaDesarrollada.dProporcion

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_ControlFrutasMinutaDesarrollada.Add(dtowsPca_ControlFrutasMinutaDesarrollada)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de ControlFrutasMinutaDesarrollada
        ''' </summary>
        Private Function EnviarPca_ControlFrutasMinutaDesarrollada() As List(Of Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)
            ' The send runs even when the MinutaDesarrollada_Detalle block failed earlier in the
            ' run, because PerformOperation checks only this type's own list.
            Dim envioOk As Boolean = False
            Dim resultEPca_ControlFrutasMinutaDesarrollada As New List(Of Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Control Frutas Minuta Desarrollada Pla.C.A.")
            Try
                resultEPca_ControlFrutasMinutaDesarrollada = Proxy.EnvioPca_ControlFrutasMinutaDesarrollada()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_ControlFrutasMinutaDesarrollada
        End Function

        ''' <summary>
        ''' Rebuilds the eight fields, turning nProporcion back into dProporcion for the DAO.
        ''' </summary>
        Private Function ConvertToPca_ControlFrutasMinutaDesarrolladaDto(ByVal dtows As Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync) As Dto.Pca_ControlFrutasMinutaDesarrolladaDto
            Dim dtoPca_ControlFrutasMinutaDesarrollada As New Dto.Pca_ControlFrutasMinutaDesarrolladaDto

            dtoPca_ControlFrutasMinutaDesarrollada.iCveControlFrutasMinutaDesarrollada = dtows.iCveControlFrutasMinutaDesarrollada
            dtoPca_ControlFrutasMinutaDesarrollada.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_ControlFrutasMinutaDesarrollada.CveDelegacion = dtows.sCveDelegacion
            dtoPca_ControlFrutasMinutaDesarrollada.CveEsquema = dtows.sCveEsquema
            dtoPca_ControlFrutasMinutaDesarrollada.CveLocalidad = dtows.sCveLocalidad
            dtoPca_ControlFrutasMinutaDesarrollada.iCveMinutaDesarrollada_Detalle = dtows.iCveMinutaDesarrollada_Detalle
            dtoPca_ControlFrutasMinutaDesarrollada.iCveCatFrutas = dtows.iCveCatFrutas
            dtoPca_ControlFrutasMinutaDesarrollada.dProporcion = dtows.nProporcion

            Return dtoPca_ControlFrutasMinutaDesarrollada
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_ControlFrutasMinutaDesarrollada(ByVal listPca_ControlFrutasMinutaDesarrollada As List(Of Dto.BDSIAGSync.Pca_ControlFrutasMinutaDesarrolladaDtoSync)) As Boolean
            ' Example: an empty reply leaves the loop without iterations, so nothing is updated or
            ' recorded, and the method still returns True.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_ControlFrutasMinutaDesarrolladaDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_ControlFrutasMinutaDesarrollada In listPca_ControlFrutasMinutaDesarrollada
                If dtoPca_ControlFrutasMinutaDesarrollada.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_CONTROL_FRUTAS_MINUTA_DESARROLLADA_SYNC(ConvertToPca_ControlFrutasMinutaDesarrolladaDto(dtoPca_ControlFrutasMinutaDesarrollada))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_ControlFrutasMinutaDesarrollada.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_StockAlimentos_Detalle"

        ''' <summary>
        ''' Genera el listado de Pca_StockAlimentos_Detalle para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_StockAlimentos_Detalle() As Boolean
            ' Copies nine fields: the key, the four Cve values, iCveStockAlimentos, the
            ' presentation text, the stock quantity and dFechaEntrada.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_StockAlimentos_Detalle As New Dto.Pca_StockAlimentos_DetalleDto
            Dim dao As Pca_StockAlimentos_DetalleDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Clear()
                dao = New Pca_StockAlimentos_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_STOCK_ALIMENTOS_DETALLE_SYNC()
                ' The sync type for this record ends in DtoDSync rather than DtoSync; the Enviar,
                ' ConvertTo and ActualizaStatus signatures use the same class.
                Dim dtowsPca_StockAlimentos_Detalle As BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync
                For Each dtoPca_StockAlimentos_Detalle In result

                    dtowsPca_StockAlimentos_Detalle = New BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync
                    dtowsPca_StockAlimentos_Detalle.iCveStockAlimentosDetalle = dtoPca_StockAlimentos_Detalle.iCveStockAlimentosDetalle
                    dtowsPca_StockAlimentos_Detalle.sCveNumeroUnidad = dtoPca_StockAlimentos_Detalle.CveNumeroUnidad
                    dtowsPca_StockAlimentos_Detalle.sCveDelegacion = dtoPca_StockAlimentos_Detalle.CveDelegacion
                    dtowsPca_StockAlimentos_Detalle.sCveEsquema = dtoPca_StockAlimentos_Detalle.CveEsquema
                    dtowsPca_StockAlimentos_Detalle.sCveLocalidad = dtoPca_StockAlimentos_Detalle.CveLocalidad
                    dtowsPca_StockAlimentos_Detalle.iCveStockAlimentos = dtoPca_StockAlimentos_Detalle.iCveStockAlimentos
                    dtowsPca_StockAlimentos_Detalle.sPresentacion = dtoPca_StockAlimentos_Detalle.cPresentacion
                    dtowsPca_StockAlimentos_Detalle.nExistencia = dtoPca_StockAlimentos_Detalle.dExistencia
                    dtowsPca_StockAlimentos_Detalle.dFechaEntrada = dtoPca_StockAlimentos_Detalle.dFechaEntrada

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_StockAlimentos_Detalle.Add(dtowsPca_StockAlimentos_Detalle)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de Pca_StockAlimentos_Detalle
        ''' </summary>
        Private Function EnviarPca_StockAlimentos_Detalle() As List(Of Dto.BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)
            ' The reply list goes unchanged to ActualizaStatusEnvioPca_StockAlimentos_Detalle;
            ' nothing here filters or counts its items.
            Dim envioOk As Boolean = False
            Dim resultEPca_StockAlimentos_Detalle As New List(Of Dto.BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Stock Alimentos Detalle Pla.C.A.")
            Try
                resultEPca_StockAlimentos_Detalle = Proxy.EnvioPca_StockAlimentos_Detalle()
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_StockAlimentos_Detalle
        End Function

        ''' <summary>
        ''' Maps back nine fields, including nExistencia to dExistencia and sPresentacion to
        ''' cPresentacion.
        ''' </summary>
        Private Function ConvertToPca_StockAlimentos_DetalleDto(ByVal dtows As Dto.BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync) As Dto.Pca_StockAlimentos_DetalleDto
            Dim dtoPca_StockAlimentos_Detalle As New Dto.Pca_StockAlimentos_DetalleDto

            dtoPca_StockAlimentos_Detalle.iCveStockAlimentosDetalle = dtows.iCveStockAlimentosDetalle
            dtoPca_StockAlimentos_Detalle.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_StockAlimentos_Detalle.CveDelegacion = dtows.sCveDelegacion
            dtoPca_StockAlimentos_Detalle.CveEsquema = dtows.sCveEsquema
            dtoPca_StockAlimentos_Detalle.CveLocalidad = dtows.sCveLocalidad
            dtoPca_StockAlimentos_Detalle.iCveStockAlimentos = dtows.iCveStockAlimentos
            dtoPca_StockAlimentos_Detalle.cPresentacion = dtows.sPresentacion
            dtoPca_StockAlimentos_Detalle.dExistencia = dtows.nExistencia
            dtoPca_StockAlimentos_Detalle.dFechaEntrada = dtows.dFechaEntrada

            Return dtoPca_StockAlimentos_Detalle
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_StockAlimentos_Detalle(ByVal listPca_StockAlimentos_Detalle As List(Of Dto.BDSIAGSync.Pca_StockAlimentos_DetalleDtoDSync)) As Boolean
            ' Executed items get their update and the rest add their sMensaje. Because
            ' MovimientosStock runs next and copies iCveStockAlimentosDetalle, the movements are
            ' sent whatever happened to this update.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_StockAlimentos_DetalleDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_StockAlimentos_Detalle In listPca_StockAlimentos_Detalle
                If dtoPca_StockAlimentos_Detalle.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_STOCK_ALIMENTOS_DETALLE_SYNC(ConvertToPca_StockAlimentos_DetalleDto(dtoPca_StockAlimentos_Detalle))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_StockAlimentos_Detalle.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#Region "Pla.C.A. - Pca_MovimientosStock"

        ''' <summary>
        ''' Genera el listado de Pca_MovimientosStock para ser enviados
        ''' </summary>
        Private Function GenerarListadoPca_MovimientosStock() As Boolean
            ' Copies eleven fields: the key, the four Cve values, folio, justification, the parent
            ' stock detail key, quantity, date and bTipoMovimiento.
            Dim OperationSuccess As Boolean = True
            Dim dtoPca_MovimientosStock As New Dto.Pca_MovimientosStockDto
            Dim dao As Pca_MovimientosStockDao
            Try
                ProxySinc.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Clear()
                dao = New Pca_MovimientosStockDao(Me.sqlConnection, Me.sqlTransaction)
                Dim result = dao.SEARCH_PCA_MOVIMIENTOS_STOCK_SYNC()
                Dim dtowsPca_MovimientosStock As BDSIAGSync.Pca_MovimientosStockDtoSync
                For Each dtoPca_MovimientosStock In result

                    dtowsPca_MovimientosStock = New BDSIAGSync.Pca_MovimientosStockDtoSync
                    dtowsPca_MovimientosStock.iCveMovimientosStock = dtoPca_MovimientosStock.iCveMovimientosStock
                    dtowsPca_MovimientosStock.sCveNumeroUnidad = dtoPca_MovimientosStock.CveNumeroUnidad
                    dtowsPca_MovimientosStock.sCveDelegacion = dtoPca_MovimientosStock.CveDelegacion
                    dtowsPca_MovimientosStock.sCveEsquema = dtoPca_MovimientosStock.CveEsquema
                    dtowsPca_MovimientosStock.sCveLocalidad = dtoPca_MovimientosStock.CveLocalidad
                    dtowsPca_MovimientosStock.sFolio = dtoPca_MovimientosStock.cFolio
                    dtowsPca_MovimientosStock.sJustificacion = dtoPca_MovimientosStock.cJustificacion
                    ' iCveStockAlimentosDetalle points to a row of the StockAlimentos_Detalle
                    ' block sent just before this one.
                    dtowsPca_MovimientosStock.iCveStockAlimentosDetalle = dtoPca_MovimientosStock.iCveStockAlimentosDetalle
                    dtowsPca_MovimientosStock.nCantidad = dtoPca_MovimientosStock.dCantidad
                    dtowsPca_MovimientosStock.dFecha = dtoPca_MovimientosStock.dFecha
                    dtowsPca_MovimientosStock.bTipoMovimiento = dtoPca_MovimientosStock.bTipoMovimiento

                    ProxySinc.EnvioInformacion.Instancia.DatosPca_MovimientosStock.Add(dtowsPca_MovimientosStock)
                Next

                Return OperationSuccess
            Catch ex As Exception
                Me.ExceptionList.Add(New AbstractException(ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Rutina que envía los listados de Pca_MovimientosStock
        ''' </summary>
        Private Function EnviarPca_MovimientosStock() As List(Of Dto.BDSIAGSync.Pca_MovimientosStockDtoSync)
            ' Third of the three sends that check GetListExceptionSinc; a non-empty list adds one
            ' summary error for the movements, pointing to the log file.
            Dim envioOk As Boolean = False
            Dim resultEPca_MovimientosStock As New List(Of Dto.BDSIAGSync.Pca_MovimientosStockDtoSync)
            Dim Proxy = ProxySinc.EnvioInformacion.Instancia
            RaiseEvent MandaMensaje("Enviando Información de Movimiento Stock Pla.C.A.")
            Try
                resultEPca_MovimientosStock = Proxy.EnvioPca_MovimientosStock()
                If Proxy.GetListExceptionSinc.Count > 0 Then
                    AddValidationError("No se sincronizó la información de algunos Movimientos de Stock, favor de verificar el archivo Log.")
                End If
            Catch ex As Exception
                ObtieneError(ex)
            End Try
            Return resultEPca_MovimientosStock
        End Function

        ''' <summary>
        ''' Rebuilds the eleven fields for UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC, mapping sFolio,
        ''' sJustificacion and nCantidad back to their local names.
        ''' </summary>
        Private Function ConvertToPca_MovimientosStockDto(ByVal dtows As Dto.BDSIAGSync.Pca_MovimientosStockDtoSync) As Dto.Pca_MovimientosStockDto
            Dim dtoPca_MovimientosStock As New Dto.Pca_MovimientosStockDto

            dtoPca_MovimientosStock.iCveMovimientosStock = dtows.iCveMovimientosStock
            dtoPca_MovimientosStock.CveNumeroUnidad = dtows.sCveNumeroUnidad
            dtoPca_MovimientosStock.CveDelegacion = dtows.sCveDelegacion
            dtoPca_MovimientosStock.CveEsquema = dtows.sCveEsquema
            dtoPca_MovimientosStock.CveLocalidad = dtows.sCveLocalidad
            dtoPca_MovimientosStock.cFolio = dtows.sFolio
            dtoPca_MovimientosStock.cJustificacion = dtows.sJustificacion
            dtoPca_MovimientosStock.iCveStockAlimentosDetalle = dtows.iCveStockAlimentosDetalle
            dtoPca_MovimientosStock.dCantidad = dtows.nCantidad
            dtoPca_MovimientosStock.dFecha = dtows.dFecha
            dtoPca_MovimientosStock.bTipoMovimiento = dtows.bTipoMovimiento

            Return dtoPca_MovimientosStock
        End Function

        ''' <summary>
        ''' Actualiza el Status de los datos cuando han sido exitosamente entregados.
        ''' </summary>
        Private Function ActualizaStatusEnvioPca_MovimientosStock(ByVal listPca_MovimientosStock As List(Of Dto.BDSIAGSync.Pca_MovimientosStockDtoSync)) As Boolean
            ' Last status step of the run. Whatever it records in ExceptionList is added to the
            ' entries collected by the eleven earlier types.
            Dim OperationSuccess As Boolean = True
            Dim dao As New Pca_MovimientosStockDao(Me.sqlConnection, Me.sqlTransaction)
            For Each dtoPca_MovimientosStock In listPca_MovimientosStock
                If dtoPca_MovimientosStock.bEjecutado Then
                    Try
                        dao.UPDATE_PCA_MOVIMIENTOS_STOCK_SYNC(ConvertToPca_MovimientosStockDto(dtoPca_MovimientosStock))
                    Catch ex As Exception
                        Me.ExceptionList.Add(New AbstractException(ex.Message))
                    End Try
                Else
                    Me.ExceptionList.Add(New AbstractException(dtoPca_MovimientosStock.sMensaje))
                End If
            Next
            Return OperationSuccess
        End Function

#End Region

#End Region

        ''' <summary>
        ''' Turns a WebException status into a Spanish message through AddValidationError. A status
        ''' not listed here adds nothing, so the user sees no message for it. Any other exception
        ''' only adds its message to ExceptionList.
        ''' </summary>
        Private Sub ObtieneError(ByVal ex As Exception)
            ' TryCast returns Nothing instead of throwing when ex is not a WebException, which
            ' lets the non-web branch record the message and return early.
            Dim exWeb As System.Net.WebException = TryCast(ex, System.Net.WebException)
            If exWeb Is Nothing Then
                Me.ExceptionList.Add(New AbstractException(ex.Message))
                Return
            End If
            ' Every failed send of a type ends here once. With the server unreachable and rows
            ' pending in 4 of the 12 types, for example, 4 copies of the ConnectFailure message
            ' are added, one per attempted send.
            Select Case exWeb.Status
                Case Net.WebExceptionStatus.ConnectFailure
                    Me.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).")
                Case Net.WebExceptionStatus.ConnectionClosed
                    Me.AddValidationError("La conexión se ha cerrado prematuramente.")
                Case Net.WebExceptionStatus.KeepAliveFailure
                    Me.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.")
                Case Net.WebExceptionStatus.MessageLengthLimitExceeded
                    Me.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.")
                Case Net.WebExceptionStatus.NameResolutionFailure
                    Me.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.")
                Case Net.WebExceptionStatus.Pending
                    Me.AddValidationError("Está pendiente una solicitud asincrónica interna.")
                Case Net.WebExceptionStatus.PipelineFailure
                    Me.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.")
                Case Net.WebExceptionStatus.ProtocolError
                    Me.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.")
                Case Net.WebExceptionStatus.ProxyNameResolutionFailure
                    Me.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.")
                Case Net.WebExceptionStatus.ReceiveFailure
                    Me.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.")
                Case Net.WebExceptionStatus.RequestCanceled
                    Me.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.")
                Case Net.WebExceptionStatus.SecureChannelFailure
                    Me.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.")
                Case Net.WebExceptionStatus.SendFailure
                    Me.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.")
                Case Net.WebExceptionStatus.ServerProtocolViolation
                    Me.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.")
                ' A WebException whose status is Success still adds a message here, one stating
                ' that no error was found.
                Case Net.WebExceptionStatus.Success
                    Me.AddValidationError("No se ha encontrado ningún error.")
                Case Net.WebExceptionStatus.Timeout
                    Me.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).")
                Case Net.WebExceptionStatus.TrustFailure
                    Me.AddValidationError("No se ha podido validar un certificado del servidor.")
                Case Net.WebExceptionStatus.UnknownError
                    Me.AddValidationError("Se ha producido una excepción de tipo desconocido. ")
            End Select
        End Sub
    End Class
End Namespace
