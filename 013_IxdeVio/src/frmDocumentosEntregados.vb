' Lets the user move a child's documents between two tree views. tvPorEntregar is filled from
' InscripcionCargarDocumentosExistentesCmd and tvEntregados from
' InscripcionCargarDocumentosExistentesPadecidasCmd, both queried with the Curp and Discapacidad
' fields, which must be set before the form loads. CargarDocumentos turns each returned DataSet
' into group nodes with document children whose Tag packs the keys as "document-group". Adding or
' removing sends the selected node's tag, or every child tag of a selected group, through the add
' or delete command. Both trees are then reloaded, unless a non-empty dc result first sends the
' user to the error or validation form.
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Dto.Inscripcion
Imports BELDETOR.Framework.Exceptions

Public Class frmDocumentosEntregados
    ''' <summary>
    ''' Child key copied into every load, add and delete DTO; read at load time, so it has to be
    ''' assigned before Show.
    ''' </summary>
    Public Curp As String
    ''' <summary>
    ''' Only passed to the two load commands, never to add or delete.
    ''' </summary>
    Public Discapacidad As Boolean
    ''' <summary>
    ''' Loads the documents still to be delivered into tvPorEntregar, rebuilding the tree from
    ''' scratch.
    ''' </summary>
    Private Sub CargarDocumentosExistentes()
        Try
            Dim dsDocumentos As DataSet
            'Carga los grupos de documentos
            Dim wDocumento As New DocumentoExtendedDto With {.sCURPNino = Curp}
            wDocumento.bDiscapacidad = Discapacidad
            Dim wCmd As New BELDETOR.Command.Inscripcion.InscripcionCargarDocumentosExistentesCmd(wDocumento)
            ' A non-empty dc stops the load: fatal entries are sorted by severity and shown on the
            ' error form, anything else on the validation form, and the tree keeps its previous
            ' contents.
            dc = wCmd.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    Me.RedirectToErrorForm("CargarDocumentosExistentes", "- CargarDocumentosExistentes :", dc)
                    Exit Sub
                Else
                    Me.RedirectToValidationForm("CargarDocumentosExistentes", "- CargarDocumentosExistentes :", dc)
                    Exit Sub
                End If
            End If
            ' The DataSet is read from the command after Execute, so it is only taken once no dc
            ' entries came back.
            dsDocumentos = wCmd.GetDocumentosExistentes
            CargarDocumentos(tvPorEntregar, dsDocumentos, 0)
            tvPorEntregar.ExpandAll()
        Catch ex As Exception
            ' The message is prefixed with the method name and the full inner exception text, so
            ' callers see where the failure began.
            Throw New Exception("CargarDocumentosExistentes" + ex.ToString())
        End Try

    End Sub
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        AgregaDocumento()
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        QuitarDocumento()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' prItem is the column index in DTGruposDocumentos used as the group's display text; both
    ''' callers pass 0. The DataSet must hold that table and a "GpToDoc" relation to the document
    ''' rows.
    ''' </summary>
    Private Sub CargarDocumentos(ByRef tvObj As TreeView, ByVal dsObj As DataSet, ByVal prItem As Integer)
        Dim drGruposDocumentos As DataRow
        Dim dtGrupos As DataTable
        Dim tvnGrupo, tvnDocumento As TreeNode
        Dim strGrupo As String
        Try
            ' Clearing first makes every call a full rebuild, so reloading after add or delete
            ' never duplicates nodes.
            tvObj.Nodes.Clear()
            tvObj.Enabled = False
            dtGrupos = dsObj.Tables("DTGruposDocumentos")
            For Each drGruposDocumentos In dtGrupos.Rows
                strGrupo = drGruposDocumentos(prItem)
                strGrupo = strGrupo.Trim()
                tvnGrupo = New TreeNode(strGrupo)
                tvObj.Nodes.Add(tvnGrupo)
                Dim drDocumento As DataRow
                tvnDocumento = New TreeNode
                strGrupo = drGruposDocumentos("CveGrupoDocumento")
                strGrupo.Trim()
                ' An empty Tag marks a group node; AgregaDocumento and QuitarDocumento test
                ' Tag.Length to tell groups from documents.
                tvnGrupo.Tag = ""
                ' Children come through the GpToDoc relation, so a group with no related rows is
                ' shown as an empty node.
                For Each drDocumento In drGruposDocumentos.GetChildRows("GpToDoc")
                    strGrupo = drDocumento("Descripcion")
                    strGrupo = strGrupo.Trim()
                    tvnDocumento = tvnGrupo.Nodes.Add(strGrupo)
                    strGrupo = drDocumento("CveDocumento")
                    strGrupo = strGrupo.Trim()
                    ' The Tag is built as CveDocumento, a hyphen, then CveGrupoDocumento, e.g.
                    ' "D01" and "G02" give "D01-G02".
                    tvnDocumento.Tag = strGrupo + "-"
                    strGrupo = drDocumento("CveGrupoDocumento")
                    strGrupo = strGrupo.Trim()
                    tvnDocumento.Tag = tvnDocumento.Tag & strGrupo
                Next
            Next
            tvObj.Enabled = True
        Catch ex As Exception
            Throw New Exception("CargarDocumentos" + ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Fills the pending tree before the delivered tree; both read Curp and Discapacidad.
    ''' </summary>
    Private Sub frmDocumentosEntregados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CargarDocumentosExistentes()
        CargarDocumentosPadecidas()
    End Sub
    ''' <summary>
    ''' Same flow as CargarDocumentosExistentes, but fills tvEntregados from the Padecidas command.
    ''' </summary>
    Private Sub CargarDocumentosPadecidas()
        Try
            Dim dsDocumentos As DataSet
            'Carga los grupos de documentos
            Dim wDocumento As New DocumentoExtendedDto With {.sCURPNino = Curp}
            wDocumento.bDiscapacidad = Discapacidad
            Dim wCmd As New BELDETOR.Command.Inscripcion.InscripcionCargarDocumentosExistentesPadecidasCmd(wDocumento)
            dc = wCmd.Execute()
            If dc.Count > 0 Then
                If ErrorHandler.HasFatalErrors(dc) Then
                    dc.OrderBySeverity()
                    Me.RedirectToErrorForm("CargarDocumentosPadecidas", "- CargarDocumentosPadecidas :", dc)
                    Exit Sub
                Else
                    Me.RedirectToValidationForm("CargarDocumentosPadecidas", "- CargarDocumentosPadecidas :", dc)
                    Exit Sub
                End If
            End If
            dsDocumentos = wCmd.GetDocumentosExistentesPadecidas
            CargarDocumentos(tvEntregados, dsDocumentos, 0)
            tvEntregados.ExpandAll()
        Catch ex As Exception
            Throw New Exception("CargarDocumentosPadecidas" + ex.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Registers the node selected in tvPorEntregar; does nothing but reload when no node is
    ''' selected.
    ''' </summary>
    Public Sub AgregaDocumento()
        Dim str As String
        Dim arr As Array
        Dim wDocEntregarDto As New DocumentosNinosDto
        ' One DTO is bound to the command up front and overwritten before each Execute, so the
        ' loop below reuses the same command object.
        Dim wCmd As New BELDETOR.Command.Inscripcion.InscripcionAgregarDocumentoNinoCmd(wDocEntregarDto)
        Dim tvnDocumentos As TreeNode
        If tvPorEntregar.SelectedNode IsNot Nothing Then
            str = tvPorEntregar.SelectedNode.Tag
            ' A non-empty Tag means a document node; splitting "D01-G02" gives arr(0) = "D01" and
            ' arr(1) = "G02", in the order CargarDocumentos wrote them.
            If str.Length > 0 Then
                arr = str.Split("-")
                wDocEntregarDto.sCveDocumento = arr(0)
                wDocEntregarDto.sCveGrupoDocumento = arr(1)
                wDocEntregarDto.sCURPNino = Curp
                dc = wCmd.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        Me.RedirectToErrorForm("Inscripción", "- Inscripción :", dc)
                        Exit Sub
                    Else
                        Me.RedirectToValidationForm("Inscripción", "- Inscripción :", dc)
                        Exit Sub
                    End If
                End If
            Else
                ' A group node was selected, so each of its documents is sent in turn; the first
                ' call that returns dc entries shows the matching form and leaves, skipping the
                ' remaining children and the reload.
                For Each tvnDocumentos In tvPorEntregar.SelectedNode.Nodes
                    str = tvnDocumentos.Tag
                    arr = str.Split("-")
                    wDocEntregarDto.sCveDocumento = arr(0)
                    wDocEntregarDto.sCveGrupoDocumento = arr(1)
                    wDocEntregarDto.sCURPNino = Curp
                    dc = wCmd.Execute()
                    If dc.Count > 0 Then
                        If ErrorHandler.HasFatalErrors(dc) Then
                            dc.OrderBySeverity()
                            Me.RedirectToErrorForm("Inscripción", "- Inscripción :", dc)
                            Exit Sub
                        Else
                            Me.RedirectToValidationForm("Inscripción", "- Inscripción :", dc)
                            Exit Sub
                        End If
                    End If
                    ' Clears the split parts before the next child overwrites them.
                    Array.Clear(arr, 0, arr.Length)
                Next
            End If
        End If
        ' Reloading both trees after success lets the added documents leave the pending tree and
        ' appear in the delivered one.
        CargarDocumentosExistentes()
        CargarDocumentosPadecidas()
    End Sub
    ''' <summary>
    ''' Mirror of AgregaDocumento: takes the selection from tvEntregados and runs the delete command
    ''' instead of the add command.
    ''' </summary>
    Public Sub QuitarDocumento()
        Dim str As String
        Dim arr As Array
        Dim wDocEntregarDto As New DocumentosNinosDto
        Dim wCmd As New BELDETOR.Command.Inscripcion.InscripcionEliminarDocumentoNinoCmd(wDocEntregarDto)
        Dim tvnDocumentos As TreeNode

        If tvEntregados.SelectedNode IsNot Nothing Then
            str = tvEntregados.SelectedNode.Tag
            ' Same Tag convention: a document tag is split into its document and group keys, and
            ' an empty group tag sends every child to delete.
            If str.Length > 0 Then
                arr = str.Split("-")
                wDocEntregarDto.sCveDocumento = arr(0)
                wDocEntregarDto.sCveGrupoDocumento = arr(1)
                wDocEntregarDto.sCURPNino = Curp
                dc = wCmd.Execute()
                If dc.Count > 0 Then
                    If ErrorHandler.HasFatalErrors(dc) Then
                        dc.OrderBySeverity()
                        Me.RedirectToErrorForm("Inscripción", "- Inscripción :", dc)
                        Exit Sub
                    Else
                        Me.RedirectToValidationForm("Inscripción", "- Inscripción :", dc)
                        Exit Sub
                    End If
                End If
            Else
                ' Stops at the first child whose delete returns dc entries, so earlier children
                ' stay deleted while later ones are not tried.
                For Each tvnDocumentos In tvEntregados.SelectedNode.Nodes
                    str = tvnDocumentos.Tag
                    arr = str.Split("-")
                    wDocEntregarDto.sCveDocumento = arr(0)
                    wDocEntregarDto.sCveGrupoDocumento = arr(1)
                    wDocEntregarDto.sCURPNino = Curp
                    dc = wCmd.Execute()
                    If dc.Count > 0 Then
                        If ErrorHandler.HasFatalErrors(dc) Then
                            dc.OrderBySeverity()
                            Me.RedirectToErrorForm("Inscripción", "- Inscripción :", dc)
                            Exit Sub
                        Else
                            Me.RedirectToValidationForm("Inscripción", "- Inscripción :", dc)
                            Exit Sub
                        End If
                    End If
                    Array.Clear(arr, 0, arr.Length)
                Next
            End If
        End If
        ' Both trees are refreshed, so removed documents reappear among those still to be
        ' delivered.
        CargarDocumentosExistentes()
        CargarDocumentosPadecidas()
    End Sub
End Class
