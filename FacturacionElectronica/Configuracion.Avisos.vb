''' <summary>Where the notices of the window of the electronic documents (formFacturacionElectronica) go.</summary>
Partial Public Class Configuracion

    ''' <summary>The popup of the screen that opened the window, when it was opened with one.</summary>
    Public Shared WinPoPup1 As WinPopup.WinPopup
    ''' <summary>The tray icon, when the window was opened with one instead.</summary>
    Public Shared NotifiyIconElrivo As NotifyIcon

    ''' <summary>
    ''' Tells the text on the popup given, else on WinPoPup1, else in the tray icon's balloon; with
    ''' neither it goes to the log.
    ''' </summary>
    Public Shared Sub Mensaje(ByVal texto As String, ByVal aviso As WinPopup.WinPopup)
        aviso = If(aviso, WinPoPup1)
        If aviso IsNot Nothing Then
            aviso.WinPopupTitulo = "Facturación Electrónica"
            aviso.WinPopupMensaje = texto
            aviso.WinPopupAutoHide = True
            aviso.WinPopupAutoShow = True
        ElseIf NotifiyIconElrivo IsNot Nothing Then
            NotifiyIconElrivo.ShowBalloonTip(5000, "Facturación Electrónica", texto, ToolTipIcon.Info)
        Else
            Call New LogFE().Register(texto, LogFE.LogType.Informativo)
        End If
    End Sub

End Class
