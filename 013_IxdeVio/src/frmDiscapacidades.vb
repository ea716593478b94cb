' Manages a child's disabilities, identified by the public Curp field, in two trees: tvExistentes
' lists the catalogue and tvPadecidas lists those recorded for the child. On load, both trees are
' filled by commands whose DataSets are turned into group and disability nodes. Add sends the
' selected catalogue leaf to an insert command. Remove sends the selected recorded leaf to an
' update command. After either one succeeds, both trees are reloaded. Every command reports
' through the shared dc collection: fatal errors go to the error form and anything else to the
' validation form.
Imports BELDETOR.Framework.Domain
Imports BELDETOR.Command
Imports BELDETOR.Command.Expediente
Imports BELDETOR.Dto
Imports BELDETOR.Framework.Util
Imports BELDETOR.Framework.Exceptions


Public Class frmDiscapacidades
   Inherits AbstractForm
   ''' <summary>
   ''' Set this before the form loads, because every load, insert and update command uses it to pick
   ''' the child.
   ''' </summary>
   Public Curp As String

   Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSalir.Click
      Me.Close()
   End Sub

   ''' <summary>
   ''' Rebuilds tvObj as two levels: one node for each row of DTGruposDiscapacidades, labelled from
   ''' the column at index prItem, with children from that row's GpToDis relation. The tree stays
   ''' disabled while it is built. Any failure is rethrown with the method name as a prefix and
   ''' leaves the tree disabled.
   ''' </summary>
   Private Sub CargarDiscapacidades(ByRef tvObj As TreeView, ByVal dsObj As DataSet, ByVal prItem As Integer)
      Try
         Dim dr As DataRow
         Dim dt As DataTable
         Dim drR As DataRow()
         Dim tnZona As TreeNode
         tvObj.Nodes.Clear()
         tvObj.Enabled = False

         Dim value As String
         dt = dsObj.Tables("DTGruposDiscapacidades")
         For Each dr In dt.Rows
            value = CType(dr.Item(prItem), String)
            value = value.Trim
            tnZona = New TreeNode(value)
            tvObj.Nodes.Add(tnZona)

            Dim drseg As DataRow
            Dim tncol As New TreeNode()

            value = CType(dr.Item("CveGrupoDiscapacidad"), String)
            value = value.Trim
            ' Group nodes get an empty tag, so the insert and update paths skip them through their
            ' zero-length check.
            tnZona.Tag = ""
            drR = dr.GetChildRows("GpToDis")
            For Each drseg In drR
               value = CType(drseg.Item("Descripcion"), String)
               value = value.Trim
               tncol = tnZona.Nodes.Add(value)
               value = CType(drseg.Item("CveDiscapacidad"), String)
               value = value.Trim
               ' A leaf's tag becomes "disability key-group key". For example, keys "12" and "3"
               ' give "12-3", which the handlers split back apart on the hyphen.
               tncol.Tag = value + "-"
               value = CType(drseg.Item("CveGrupoDiscapacidad"), String)
               value = value.Trim
               tncol.Tag = CType(tncol.Tag, String) + value
            Next
         Next
         tvObj.Enabled = True
      Catch ex As Exception
         Throw New System.Exception("CargarDiscapacidades" & ex.ToString)
      End Try
   End Sub

   Private Sub CargarDiscapacidadesPadecidas()
      Try
         Dim ds As DataSet
         Dim oDatosNino As New NinoDto
         oDatosNino.sCURPNino = Curp
         Dim oCmd As New ExpCargaDiscapacidadPadecidaCmd(oDatosNino)
         dc = oCmd.Execute()
         ' Any message means the load did not succeed. Fatal errors are sorted by severity before
         ' going to the error form, and other messages go to the validation form. In both cases
         ' the tree is left as it was.
         If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
               dc.OrderBySeverity()
               RedirectToErrorForm("Discapacidades", "- CargarDiscapacidadesPadecidas :", dc)
            Else
               RedirectToValidationForm("Discapacidades", "- CargarDiscapacidadesPadecidas :", dc)
            End If
            Exit Sub
         End If
         ds = oCmd.GetDiscapacidadesPadecidas
         ' For this DataSet, group labels come from column index 1.
         CargarDiscapacidades(tvPadecidas, ds, 1)
         tvPadecidas.ExpandAll()
      Catch ex As Exception
         Throw New System.Exception("CargarDiscapacidadesPadecidas" & ex.ToString)
      End Try
   End Sub

   Private Sub CargarDiscapacidadesExistentes()
      Try
         Dim ds As DataSet
         Dim oDatosNino As New NinoDto
         oDatosNino.sCURPNino = Curp
         Dim oCmd As New ExpCargaDiscapacidaExistenteCmd(oDatosNino)
         dc = oCmd.Execute()
         If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) Then
               dc.OrderBySeverity()
               RedirectToErrorForm("Discapacidades", "- CargarDiscapacidadesExistentes :", dc)
            Else
               RedirectToValidationForm("Discapacidades", "- CargarDiscapacidadesExistentes :", dc)
            End If
            Exit Sub
         End If
         ds = oCmd.GetDiscapacidadesPadecidasE
         ' For the catalogue DataSet, group labels come from column index 0.
         CargarDiscapacidades(tvExistentes, ds, 0)
         tvExistentes.ExpandAll()
      Catch ex As Exception
         Throw New System.Exception("CargarDiscapacidadesExistentes" & ex.ToString)
      End Try
   End Sub

   Private Sub frmDiscapacidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
      ' Both trees are filled on load, each by its own command keyed by Curp.
      CargarDiscapacidadesExistentes()
      CargarDiscapacidadesPadecidas()
   End Sub

   Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
      InsertaDiscapacidadNino()
   End Sub

   Private Sub InsertaDiscapacidadNino()
      Dim oDiscapDto As New DiscapacidadesNinoDto
      If tvExistentes.SelectedNode IsNot Nothing Then
         Dim svalue As String
         ' The tag is split on the hyphen. For "12-3", arr(0) gives disability key "12" and arr(1)
         ' gives group key "3".
         svalue = CType(tvExistentes.SelectedNode.Tag(), String)
         If svalue.Length > 0 Then
            Dim arr As Array
            arr = svalue.Split("-"c)
            oDiscapDto.sCveDiscapacidad = CType(arr(0), String)
            oDiscapDto.sCveGrupoDiscapacidad = CType(arr(1), String)
            oDiscapDto.sCURPNino = Me.Curp
            Dim oCmd As New ExpInsertaDiscapacidadNinoCmd(oDiscapDto)
            dc = oCmd.Execute
            If dc.Count > 0 Then
               If ErrorHandler.HasFatalErrors(dc) Then
                  dc.OrderBySeverity()
                  RedirectToErrorForm("Discapacidades", "- InsertaDiscapacidadNino :", dc)
               Else
                  RedirectToValidationForm("Discapacidades", "- InsertaDiscapacidadNino :", dc)
               End If
               Exit Sub
            Else
               ' After a successful insert, both trees are reloaded so that neither shows stale
               ' nodes.
               CargarDiscapacidadesExistentes()
               CargarDiscapacidadesPadecidas()
            End If
         End If
      End If
   End Sub

   Private Sub ActualizaDiscapacidad()
      Dim oDiscapDto As New DiscapacidadesNinoDto
      If tvPadecidas.SelectedNode IsNot Nothing Then
         Dim svalue As String
         ' This mirrors the insert path but reads the recorded-disability tree and uses the update
         ' command behind the Remove button.
         svalue = CType(tvPadecidas.SelectedNode.Tag(), String)
         If svalue.Length > 0 Then
            Dim arr As Array
            arr = svalue.Split("-"c)
            oDiscapDto.sCveDiscapacidad = CType(arr(0), String)
            oDiscapDto.sCveGrupoDiscapacidad = CType(arr(1), String)
            oDiscapDto.sCURPNino = Me.Curp
            Dim oCmd As New ExpActualizaDiscapacidadNinoCmd(oDiscapDto)
            dc = oCmd.Execute
            If dc.Count > 0 Then
               If ErrorHandler.HasFatalErrors(dc) Then
                  dc.OrderBySeverity()
                  RedirectToErrorForm("Discapacidades", "- ActualizaDiscapacidad :", dc)
               Else
                  RedirectToValidationForm("Discapacidades", "- ActualizaDiscapacidad :", dc)
               End If
               Exit Sub
            Else
               ' After a successful update, both trees are reloaded, as they are after an insert.
               CargarDiscapacidadesExistentes()
               CargarDiscapacidadesPadecidas()
            End If
         End If
      End If
   End Sub

   Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
      ActualizaDiscapacidad()
   End Sub
End Class
