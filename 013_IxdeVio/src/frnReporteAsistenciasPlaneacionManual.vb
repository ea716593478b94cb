' Shows the manual attendance counts per dietary regimen for one ration concentrate. The
' constructor stores the concentrate key, and the Load handler uses it to run a command that
' fetches the counts. If the command returns any messages, the form hands them to an error or
' validation form and fills nothing. Otherwise each of nine labels receives the count for one
' regimen key, from 1 through 9.
Imports BELDETOR.Dto
Imports BELDETOR.Command
Imports BELDETOR.Dto.PlanMenu
Imports BELDETOR.Framework.Exceptions
Imports BELDETOR.Dto.Placa
Imports BELDETOR.Command.Placa.ConcentradoDeRacionesManual

Public Class frnReporteAsistenciasPlaneacionManual

    ''' <summary>
    ''' Set only by the constructor and read when the form loads, so the form must be created
    ''' through that constructor for the query to target the right concentrate.
    ''' </summary>
    Private _iCveConcentradoRaciones As Int32

#Region "Constructores"

    Public Sub New(ByVal iCveConcentradoRaciones As Int32)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        _iCveConcentradoRaciones = iCveConcentradoRaciones
    End Sub

#End Region

#Region "Lo no automatico"
    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

    Private Sub frnReporteAsistenciasPlaneacionManual_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ObtenerAsistenciasPlaneacionManul()
    End Sub
#End Region

#Region "Functions"

    Private Sub ObtenerAsistenciasPlaneacionManul()

        Dim cmd As New PlacaObtenerAsistenciasPlaneacionManual(_iCveConcentradoRaciones)
        dc = cmd.Execute

        ' Any message ends the method before the labels are filled, whether or not it is fatal.
        ' Fatal messages are sorted by severity and sent to the error form; all others go to the
        ' validation form.
        If dc.Count > 0 Then
            If ErrorHandler.HasFatalErrors(dc) = True Then
                Me.dc.OrderBySeverity()
                RedirectToErrorForm("Concentrado de Raciones Manual ", "- Obtener la lista del catalogo de regimen alimenticio :", dc)
                Return
            Else
                RedirectToValidationForm("Concentrado de Raciones Manual ", "- Obtener la lista del catalogo de regimen alimenticio :", dc)
                Return  '<-Dejar sin comentario esta linea para que no pueda continuar en el caso de que la validacion sea bloqueante.
            End If

        End If

        Dim lsResultados As List(Of Pca_CatRegimenAlimenticioExtendedDto) = cmd.GetResult()

        ' Single throws if a key is missing or appears more than once, so the result must hold
        ' exactly one entry for each of the keys 1 through 9. For example, the entry with key 3
        ' fills lblAsistenciasRegComI.
        lblAsistenciasRegLacI.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 1).iAsistenciasManual
        lblAsistenciasRegLacII.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 2).iAsistenciasManual
        lblAsistenciasRegComI.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 3).iAsistenciasManual
        lblAsistenciasRegComII.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 4).iAsistenciasManual
        lblAsistenciasRegComIII.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 5).iAsistenciasManual
        lblAsistenciasRegTraI.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 6).iAsistenciasManual
        lblAsistenciasRegTraII.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 7).iAsistenciasManual
        lblAsistenciasRegNorI.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 8).iAsistenciasManual
        lblAsistenciasRegNorII.Text = lsResultados.Single(Function(regAli) regAli.iCveCatRegimenAlimenticio = 9).iAsistenciasManual

    End Sub

#End Region

End Class
