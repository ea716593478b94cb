Imports BELDETOR.Dto

Partial Public Class frmAcciones
    Inherits AbstractForm

#Region "Properties"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Devuelve el contenido de un objeto <paramref name="aText">aText</paramref> en la base de datos, en caso de estar nuestro objeto vacio, devuelve una cadena vacia.
    ''' </summary>
    ''' <param name="aText">Objeto mapeado</param>
    ''' <returns>Cadena de aText.ToString()</returns>
    ''' <remarks></remarks>
    Public Function safeDBString(ByVal aText As Object) As String
        ' Nothing and DBNull become an empty string; any other value goes through its own ToString.
        If aText IsNot Nothing AndAlso Not TypeOf (aText) Is DBNull Then
            Return aText.ToString()
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The exam's emission date must match the procedure date or the non-required exam date.
    ''' Outside the therapeutic support area, a discharge under 30 days skips that date check.
    ''' </summary>
    Public Function VerificarSEMAvigente(examenMedico As ExamenMedicoDto, areaApoyoTerapeutico As Boolean, fechaTramite As DateTime, fechaExamenNoRequisitado As DateTime?, bajaMenorA30dias As Boolean) As EEstatusSEMAvigente
        If examenMedico IsNot Nothing Then
            If areaApoyoTerapeutico Then
                ' An empty fechaExamenNoRequisitado compares as Nothing, so Or then rests on the
                ' fechaTramite match alone.
                If examenMedico.dFechaEmision.Value.Date = fechaExamenNoRequisitado Or examenMedico.dFechaEmision.Value.Date = fechaTramite Then
                    If examenMedico.bApto Then
                        Return EEstatusSEMAvigente.CONTINUAR_PROCESO
                    Else
                        Return EEstatusSEMAvigente.NINO_NO_APTO
                    End If
                Else
                    Return EEstatusSEMAvigente.SOLICITAR_ACTUALIZACION_SEMA
                End If
            Else
                ' This reads the parameter, which hides the field of the same name.
                If bajaMenorA30dias Then
                    If examenMedico.bApto Then
                        Return EEstatusSEMAvigente.CONTINUAR_PROCESO
                    Else
                        Return EEstatusSEMAvigente.NINO_NO_APTO
                    End If
                Else
                    If examenMedico.dFechaEmision.Value.Date = fechaExamenNoRequisitado Or examenMedico.dFechaEmision.Value.Date = fechaTramite Then
                        If examenMedico.bApto Then
                            Return EEstatusSEMAvigente.CONTINUAR_PROCESO
                        Else
                            Return EEstatusSEMAvigente.NINO_NO_APTO
                        End If
                    Else
                        Return EEstatusSEMAvigente.SOLICITAR_ACTUALIZACION_SEMA
                    End If
                End If
            End If
        Else
            ' No exam on record means one must be requested.
            Return EEstatusSEMAvigente.SOLICITAR_SEMA
        End If
    End Function
#End Region
End Class
