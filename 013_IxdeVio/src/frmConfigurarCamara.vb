Imports DirectShowLib
Imports System.Xml
Imports Microsoft.Win32

Public Class frmConfigCamara
    'frmCamara lee de esta llave la cámara y su formato
    Const keyName = "HKEY_LOCAL_MACHINE\SOFTWARE\DRARONO\BELDETOR"
    Private Sub frmConfigurarCamara_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Se cargan las cámaras instaladas
        Dim devices As DsDevice() = getDevices2()

        Try

            For Each device As DsDevice In devices
                cbxCamaras.Items.Add(device.Name)
            Next
            ' The saved value is a list index, so it only names the same camera while devices
            ' enumerate in the same order. A missing or malformed ConfigCamara.xml leaves no
            ' camera selected and asks the user to choose one.
            Dim indiceGuardado As Integer = -1
            Try
                indiceGuardado = GetIndexDevice()
            Catch exConfig As Exception
                indiceGuardado = -1
            End Try
            If indiceGuardado >= 0 AndAlso indiceGuardado < cbxCamaras.Items.Count Then
                cbxCamaras.SelectedIndex = indiceGuardado
            Else
                'Se mostrara error, porque la configuracion guardada del xml puede que no exista en la maquina donde se corre el software
                MessageBox.Show("Probablemente no se encontró ninguna cámara instalada o la cámara seleccionada anteriormente para BELDETOR no está disponible, Favor de seleccionar nuevamente la cámara deseada.", "Cámara para BELDETOR SmartClient", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Probablemente no se encontró ninguna cámara instalada. Por favor conecte una cámara e intente nuevamente.", "Cámara para BELDETOR SmartClient", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Finally
            For Each device As DsDevice In devices
                device.Dispose()
            Next
        End Try
    End Sub

    Private Sub btnSeleccionarCamara_Click(sender As Object, e As EventArgs) Handles btnSeleccionarCamara.Click
        Try
            'Validar si seleccionó correctamente un elemento
            Dim indiceDispositivoSeleccionado = cbxCamaras.SelectedIndex
            ' SelectedIndex is -1 when nothing is picked, including text typed into the box.
            If indiceDispositivoSeleccionado < 0 Then
                MessageBox.Show("Favor de seleccionar una Cámara..", "Cámara para BELDETOR SmartClient", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                'Se guarda en ConfigCamara.xml
                SaveConfigCamara(indiceDispositivoSeleccionado)
                MessageBox.Show("La cámara y su configuración para BELDETOR SmartClient se guardó correctamente.", "Cámara para BELDETOR SmartClient", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Cámara para BELDETOR SmartClient", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    'Obtener el index de la cámara fotográfica Guardada en ConfigCamara.xml
    Private Function GetIndexDevice() As Integer
        Dim indexDevice = 0

        Dim xmlDoc As XmlDocument = New XmlDocument()
        ' Stops the load from fetching external DTDs or entities.
        xmlDoc.XmlResolver = Nothing
        ' Resolved against the application folder, not the current working directory.
        xmlDoc.Load(System.IO.Path.Combine(Application.StartupPath, "ConfigCamara.xml"))

        Dim nodeCamara As XmlNode = xmlDoc.SelectSingleNode("/camara")
        If (nodeCamara IsNot Nothing) Then
            ' Only the first child of /camara is read, whatever its name. Non-numeric text throws
            ' FormatException and values outside Int16 throw OverflowException.
            indexDevice = Convert.ToInt16(nodeCamara.ChildNodes(0).InnerText)
        End If

        Return indexDevice
    End Function

    Private Function getDevices2() As DsDevice()
        Return DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice)
    End Function

    'Guardar configuración de la Cámara Seleccionada en ConfigCamara.xml
    Sub SaveConfigCamara(indexDevice As Integer)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(System.IO.Path.Combine(Application.StartupPath, "ConfigCamara.xml"))

        Dim nodeCamara As XmlNode = xmlDoc.SelectSingleNode("/camara")
        ' When /camara is absent, the file is saved unchanged.
        If (nodeCamara IsNot Nothing) Then
            nodeCamara.ChildNodes(0).InnerText = Convert.ToString(indexDevice)
        End If
        xmlDoc.Save(System.IO.Path.Combine(Application.StartupPath, "ConfigCamara.xml"))
        Registry.SetValue(keyName, "deviceIndex", indexDevice, RegistryValueKind.DWord)
        Registry.SetValue(keyName, "frameSize", CInt(SIAGvideo.FrameSizes.S320x240), RegistryValueKind.DWord)
        Registry.SetValue(keyName, "mediaSubType", MediaSubType.RGB24.ToString, RegistryValueKind.String)
        Registry.SetValue(keyName, "pixelFormat", CInt(Imaging.PixelFormat.Format24bppRgb), RegistryValueKind.DWord)
    End Sub

End Class
