Imports Stock

''' <summary>
''' The example's start (FacturacionElectronica.Ventana.exe): the program's login (Acceso2022, on the
''' database of the Total.xml beside it), then formFacturacionElectronica on the session that the
''' login leaves (company, user and the program's system number), its notices in a popup on the
''' window, so that its jobs (sending by batches, the 60 s automatic pass, lookups, cancellations)
''' can be run. A cancelled login ends it.
''' </summary>
Public Module Ejemplo

    Public Sub Main()
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("es-PY")
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.DefaultThreadCurrentCulture
        Principal.NumSistemas = CStr(2)
        Principal.Entrar = 0
        Call New Acceso2022().ShowDialog()
        If Principal.Entrar = 0 Then Return
        Application.Run(Ventana())
    End Sub

    ''' <summary>The window on the session of Principal, as the login left it.</summary>
    Public Function Ventana() As formFacturacionElectronica
        Dim aviso As New WinPopup.WinPopup
        Dim formulario As New formFacturacionElectronica(Principal.NumSistemas, CInt(Principal.UsuCodigo), CShort(Principal.EmpCodigo), aviso)
        formulario.Controls.Add(aviso)
        Return formulario
    End Function

End Module
