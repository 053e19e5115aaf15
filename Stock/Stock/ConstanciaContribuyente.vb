' A dialog for entering a "no contribuyente" or "microproductor" certificate: its number, its
' expiry date, its type and its control number. When Tag is 1 it loads the saved values from the
' COMPRAS row for the purchase code and disables saving. Otherwise it clears the fields and
' preselects the first type. On save it checks the number and control lengths, copies the values
' into public fields and closes. Enter moves focus from field to field, and key filtering keeps
' the numeric boxes restricted.
Imports Funcion.Funcion
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class ConstanciaContribuyente

    ''' <summary>
    ''' The save click fills these fields, which stay readable on the form object after Close.
    ''' nro_concepto is set before its length check, so a rejected save still holds the typed text.
    ''' </summary>
    Public nro_concepto As String
    Public fecha_conceto As String
    Public des_constancia As String
    Public tipo_constancia As Short
    Public nro_control As String
    Dim objFuncion As New Funcion.Funcion

    Private Sub ConstanciaContribuyente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Constancia de No Contribuyente"
        ' A Tag of 1 means the form only shows an existing record.
        If Me.Tag = 1 Then
            cargardatos()
            btn_Guardar.Enabled = False
        Else
            limpiar()
        End If
        ' Texto runs after loading, so in view mode it does not override the radio button chosen
        ' from the database.
        Texto()
    End Sub

    Private Sub limpiar()
        txt_codventa.Tag = ""
        txt_NroConcepto.Text = ""
        Fecha1.Text = ""
        txt_NroControl.Text = ""
        RadioButton1.Checked = False
        RadioButton2.Checked = False
    End Sub

    Private Sub Texto()
        Label1.Text = "Nro. Constancia"
        Label3.Text = "Fecha Exp."
        Label4.Text = "Nro. Control"
        If Me.Tag <> 1 Then RadioButton1.Checked = True
    End Sub

    Private Sub cargardatos()
        ' Each value is a separate lookup in the row where CODCOMPRA matches txt_codventa.Text for
        ' EmpCodigo. The date comes back in SQL Server style 103, dd/mm/yyyy.
        txt_NroConcepto.Text = objFuncion.Descripcion_Tabla("NRO_CONSTANCIA", "COMPRAS", "CODCOMPRA", txt_codventa.Text, EmpCodigo)
        Fecha1.Text = objFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10), FECHA_EXP, 103)", "COMPRAS", "CODCOMPRA", txt_codventa.Text, EmpCodigo)
        des_constancia = objFuncion.Descripcion_Tabla("DES_CONSTANCIAS", "COMPRAS", "CODCOMPRA", txt_codventa.Text, EmpCodigo)
        ' The match ignores case, and any other stored text leaves both radio buttons unchecked.
        If des_constancia.ToUpper = "NO CONTRIBUYENTE" Then
            RadioButton1.Checked = True
        ElseIf des_constancia.ToUpper = "MICROPRODUCTOR" Then
            RadioButton2.Checked = True
        End If
        txt_NroControl.Text = objFuncion.Descripcion_Tabla("NRO_CONTROL", "COMPRAS", "CODCOMPRA", txt_codventa.Text, EmpCodigo)
    End Sub

    Private Sub btn_Guardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Guardar.Click
        nro_concepto = txt_NroConcepto.Text
        ' The trimmed length must be exactly 11, so " 1234567890" trims to 10 characters and is
        ' rejected.
        If (txt_NroConcepto.Text.Trim.Length <> 11) Then
            Mensaje("La cantidad de digitos necesarios debe ser igual a 11")
            txt_NroConcepto.Focus()
            Exit Sub
        End If

        fecha_conceto = Fecha1.Text

        ' If neither button is checked, des_constancia and tipo_constancia keep their earlier
        ' values.
        If RadioButton1.Checked = True Then
            des_constancia = "1"
            tipo_constancia = 0
        ElseIf RadioButton2.Checked = True Then
            des_constancia = "2"
            tipo_constancia = 1
        End If

        nro_control = txt_NroControl.Text
        ' Unlike the number check, this one is not trimmed, so it counts exactly 8 raw characters.
        If (txt_NroControl.TextLength > 8) Or (txt_NroControl.TextLength < 8) Then
            Mensaje("La cantidad de digitos necesarios debe ser igual a 8")
            txt_NroControl.Focus()
            Exit Sub
        End If

        ' The form closes only after both length checks pass.
        Me.Close()
    End Sub


    Private Sub btn_Salir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salir.Click
        Me.Close()
    End Sub

    Private Sub txt_NroConcepto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_NroConcepto.TextChanged

    End Sub

    Private Sub txt_NroConcepto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NroConcepto.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter (13) moves on to the date only once at least 11 characters are present.
        If KeyAscii = 13 Then
            If Me.txt_NroConcepto.TextLength < 11 Then
                Mensaje("El Numero de Concepto debe poseer 11 digitos")
            Else
                Me.Fecha1.Focus()
            End If
        End If

        ' Any key whose character is not in NumCadena is swallowed before it reaches the box.
        If InStr(NumCadena, Chr(KeyAscii)) = 0 Then e.Handled = True

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txt_NroControl.Focus()
        End If
    End Sub

    Private Sub txt_NroControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NroControl.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Me.txt_NroControl.TextLength <> 8 Then
                Mensaje("El Numero de Control debe poseer 8 digitos")
            Else
                Me.btn_Guardar.Focus()
            End If
        End If

        If InStr(NumCadena, Chr(KeyAscii)) = 0 Then e.Handled = True

    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim Fecha_Actual As String = Now.ToShortDateString
        Dim B_Hoy As String = objFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", 0, 1)
        Dim Resultado_Dias As String

        If IsDate(Fecha1.Text) Then
            ' The result is the number of days from the entered date to today. A date 40 days back
            ' gives 40 and is refused, while future dates give negative counts and pass. Text that
            ' is not a date is not checked.
            Resultado_Dias = DateDiff("D", Fecha1.Text, Fecha_Actual)
            If Val(Resultado_Dias) > 30 Then
                Mensaje("El comprobante supera los dias habiles para el comprobante")
                Fecha1.Focus()
            Else

            End If
        Else

        End If
    End Sub

    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        ' With auto-show and auto-hide on, the message pops up and then fades away at speed 25,
        ' without blocking input.
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub
End Class
End Namespace
