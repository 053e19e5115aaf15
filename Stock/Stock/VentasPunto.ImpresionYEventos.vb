' Handles the secondary controls of the point-of-sale form. Radio buttons and menu items pick the
' document code in TextBox3 ("FCON", "FCRE", "TIC", "BOL") and the print mode in impresion. The
' vehicle and driver lookups read VEHICULOS and CHOFERES through sentFuncion, and that pair of
' fields and TextBox35/TextBox36 switch each other off. Enter, Up and Down move focus along fixed
' chains. The file also computes the first card due date, prints change tickets through Crystal
' Reports and emails approved electronic documents. Most checks run only while cmdGrabar is
' enabled, and the shared fields impresion, opcion, nomImpresora and Campo_clave_tablas carry
' state between handlers.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text.RegularExpressions

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking. While editing, unchecking RadioButton2
    ''' switches to cash (TextBox13 "0", "FCON") and clears the payment entries through
    ''' LimpiaFormaPago. Checking it switches to credit (TextBox13 "1", "FCRE"). Both paths set
    ''' impresion to 2.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If cmdGrabar.Enabled = True Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                TextBox3.Text = "FCON"
                impresion = 2
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                TextBox3.Text = "FCRE"
                impresion = 2
            End If
        End If
        ' opcion tracks RadioButton2 even when cmdGrabar is disabled, so it is 1 for credit and 0
        ' otherwise whatever the edit state.
        If RadioButton2.Checked = True Then
            opcion = 1
        Else
            opcion = 0
        End If
    End Sub
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        ' Only the checking event acts here. It restores the invoice code from whichever of
        ' RadioButton1 and RadioButton2 is checked, and if neither is checked TextBox3 keeps its
        ' current text.
        If RadioButton6.Checked = True Then
            impresion = 2
            If RadioButton1.Checked = True Then
                TextBox3.Text = "FCON"
            ElseIf RadioButton2.Checked = True Then
                TextBox3.Text = "FCRE"
            End If
        End If
    End Sub
    Private Sub RadioButton6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton6.KeyPress
        Dim KeyAscii As Long
        ' Character code 13 is Enter, which jumps focus to the document code box.
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub

    Private Sub RadioButton2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)
        ' Enter moves from the credit option on to the ticket option, so the keyboard path runs
        ' through RadioButton7.
        If KeyAscii = 13 Then
            RadioButton7.Focus()
        End If
    End Sub
    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        ' Selecting the ticket option sets print mode 3. In this file the modes map as 1 for
        ' "BOL", 2 for "FCON"/"FCRE" and 3 for "TIC".
        If RadioButton7.Checked = True Then
            TextBox3.Text = "TIC"
            impresion = 3
        End If
    End Sub
    Private Sub RadioButton7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton7.KeyPress
        Dim KeyAscii As Long
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        TextBox3.Text = "TIC"
        impresion = 3
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The menu is the only place in this file that selects "BOL" with print mode 1.
        TextBox3.Text = "BOL"
        impresion = 1
    End Sub
    ''' <summary>
    ''' Derives the card installment count and frequency from diasVencimientoTar, which the caller
    ''' must set first, and then fills NumericUpDown2 and the first due date in TextBox20. Above 30
    ''' days, a quotient with no fraction splits the term into monthly steps, for example 90 gives
    ''' 90/30 = 3 installments every 30 days. Otherwise the whole term is one installment whose
    ''' frequency is the full number of days.
    ''' </summary>
    Private Sub PrimerVencimientoTarjeta()
        frecuenciaTar = Nothing
        cantidadcuotasTar = Nothing
        If diasVencimientoTar > 30 Then
            cantidadcuotasTar = diasVencimientoTar / 30
            If Int(cantidadcuotasTar) = cantidadcuotasTar Then
                frecuenciaTar = 30
                cantidadcuotasTar = Int(cantidadcuotasTar)
            Else
                frecuenciaTar = diasVencimientoTar
                cantidadcuotasTar = 1
            End If
        Else
            frecuenciaTar = diasVencimientoTar
            cantidadcuotasTar = 1
        End If

        ' Assigning a value outside NumericUpDown2's Minimum/Maximum raises an exception, so the
        ' count must fit the control's range.
        NumericUpDown2.Value = cantidadcuotasTar
        ' The start date is read from TextBox5, which must hold a parseable date or CDate throws.
        ' On day 1 of a 31-day month one extra day is added, for example 1 March plus 31 gives 1
        ' April. On day 1 of other months a 30-day frequency becomes a calendar month, for example
        ' 1 February gives 1 March. On any other day the days are added plainly, for example 15
        ' January plus 30 gives 14 February.
        If CDate(TextBox5.Text).Day = 1 Then
            If DateTime.DaysInMonth(CDate(TextBox5.Text).Year, CDate(TextBox5.Text).Month) = 31 Then
                TextBox20.Text = CDate(TextBox5.Text).AddDays(frecuenciaTar + 1)
            Else
                TextBox20.Text = If(frecuenciaTar = 30, CDate(TextBox5.Text).AddMonths(1), CDate(TextBox5.Text).AddDays(frecuenciaTar))
            End If
        Else
            TextBox20.Text = CDate(TextBox5.Text).AddDays(frecuenciaTar)
        End If
    End Sub

    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on the due date leaves the card fields: it switches to TabPage2 and focuses the
        ' accept-payment button.
        If KeyAscii = 13 Then
            TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaCobro.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown2_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown2.KeyDown
        ' Up and Down walk the vertical chain TextBox31, NumericUpDown2, TextBox20.
        If (e.KeyCode = Keys.Up) Then
            TextBox31.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            TextBox20.Focus()
        End If
    End Sub

    Private Sub TextBox20_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox20.KeyDown
        If (e.KeyCode = Keys.Up) Then
            NumericUpDown2.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            TextBox20.Focus()
        End If
    End Sub

    Private Sub NumericUpDown2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub RadioButton1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Validated
        ' Leaving either payment radio while editing resets TextBox3 to "FCON"/"FCRE" and
        ' impresion to 2. A "TIC" or "BOL" choice made earlier is therefore overwritten if focus
        ' passes through these radios afterwards.
        If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
            TextBox3.Text = "FCON"
            impresion = 2
        End If
        If cmdGrabar.Enabled = True And RadioButton2.Checked = True Then
            TextBox3.Text = "FCRE"
            impresion = 2
        End If
    End Sub

    Private Sub RadioButton2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Validated
        ' Same logic as RadioButton1_Validated, so the result does not depend on which of the two
        ' radios loses focus.
        If cmdGrabar.Enabled = True And RadioButton1.Checked = True Then
            TextBox3.Text = "FCON"
            impresion = 2
        End If
        If cmdGrabar.Enabled = True And RadioButton2.Checked = True Then
            TextBox3.Text = "FCRE"
            impresion = 2
        End If
    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged

    End Sub

    Private Sub Label65_Click(sender As Object, e As EventArgs) Handles Label65.Click

    End Sub

    Private Sub TextBox33_TextChanged(sender As Object, e As EventArgs) Handles TextBox33.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Label69_Click(sender As Object, e As EventArgs) Handles Label69.Click

    End Sub

    Private Sub Label71_Click(sender As Object, e As EventArgs) Handles Label71.Click

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox21_TextChanged(sender As Object, e As EventArgs) Handles TextBox21.TextChanged
        ' The vehicle/driver pair (TextBox21, TextBox34) and TextBox35/TextBox36 exclude each
        ' other. Text in either of the pair disables the other two, and both TextChanged handlers
        ' test the same condition, so the order of edits does not matter.
        If TextBox21.Text <> "" Or TextBox34.Text <> "" Then
            TextBox35.Enabled = False
            TextBox36.Enabled = False
        Else
            TextBox35.Enabled = True
            TextBox36.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only while editing. An empty code resets Tag to 0 and clears the description. Otherwise
    ''' Tag receives the CODVEHICULO found for the typed NUMVEHICULO, and the code treats 0 as not
    ''' found.
    ''' </summary>
    Private Sub TextBox21_Validated(sender As Object, e As EventArgs) Handles TextBox21.Validated
        Dim aux As Integer

        If cmdGrabar.Enabled = True Then
            If TextBox21.Text.Length = 0 Then
                TextBox21.Tag = 0
                Label70.Text = ""
                Exit Sub
            End If

            Label70.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox21.Text, EmpCodigo)
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()
            Else
                Label70.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox21.Text, EmpCodigo)
            End If
            ' The dependent-table check runs after the lookup, and its returned text is shown
            ' through Mensaje.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label70, "CODVEHICULO", "VEHICULOS", "DESVEHICULO", "NUMVEHICULO", EmpCodigo))


            If TextBox21.Text <> "" Then
                ' ISNULL turns a vehicle with no assigned driver into 0, which skips the autofill.
                ' When a driver exists, TextBox34 gets the number, its Tag gets the key and
                ' Label72 gets the name. Setting TextBox34.Text also fires its TextChanged, which
                ' keeps TextBox35/TextBox36 disabled.
                aux = sentFuncion.Descripcion_Tabla("ISNULL(CODCHOFER,0)", "VEHICULOS", "CODVEHICULO", TextBox21.Tag, EmpCodigo)
                If aux > 0 Then
                    TextBox34.Text = sentFuncion.Descripcion_Tabla("ISNULL(NUMCHOFER,'')", "CHOFERES", "CODCHOFER", aux, EmpCodigo)
                    TextBox34.Tag = sentFuncion.Descripcion_Tabla("ISNULL(CODCHOFER,'')", "CHOFERES", "CODCHOFER", aux, EmpCodigo)
                    Label72.Text = sentFuncion.Descripcion_Tabla("ISNULL(DESCHOFER,'')", "CHOFERES", "CODCHOFER", aux, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Whitelist of accepted keys: letters including ñ, accented vowels, digits, / & # @,
        ' backspace (8), Enter (13), space and '*'. Any other key sets KeyAscii to 0, and
        ' e.Handled then discards it.
        Dim StrLetras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZ" _
            & "áéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"

        If InStr(CStr(StrLetras), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox34.Focus()
            End If
            ' '*' (42) opens the vehicle search dialog, and the chosen key is read from the shared
            ' Campo_clave_tablas right after the call. A value of 0 means nothing was chosen and
            ' clears the field. The '*' itself is swallowed.
            If KeyAscii = 42 Then
                Call Buscar_Tabla_Ultimo("VEHICULOS", "RTRIM(LTRIM(DESVEHICULO))", "CODVEHICULO", "NUMVEHICULO", "Buscar Vehiculo", "", "", "", "ChapaNro", "ChapaNro", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox21.Tag = 0
                    TextBox21.Text = ""
                    Label70.Text = ""
                Else
                    TextBox21.Tag = Campo_clave_tablas
                    TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMVEHICULO", "VEHICULOS", "CODVEHICULO", Campo_clave_tablas, EmpCodigo)
                    Label70.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESVEHICULO)", "VEHICULOS", "CODVEHICULO", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        ' Up and Down link TextBox18, the vehicle code and the driver code.
        If (e.KeyCode = Keys.Up) Then
            TextBox18.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            TextBox34.Focus()
        End If
    End Sub

    Private Sub TextBox34_TextChanged(sender As Object, e As EventArgs) Handles TextBox34.TextChanged
        If TextBox21.Text <> "" Or TextBox34.Text <> "" Then
            TextBox35.Enabled = False
            TextBox36.Enabled = False
        Else
            TextBox35.Enabled = True
            TextBox36.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the vehicle validation, but for CHOFERES by NUMCHOFER. There is no autofill
    ''' step here.
    ''' </summary>
    Private Sub TextBox34_Validated(sender As Object, e As EventArgs) Handles TextBox34.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox34.Text.Length = 0 Then
                TextBox34.Tag = 0
                Label72.Text = ""
                Exit Sub
            End If

            Label72.Text = ""
            TextBox34.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox34.Text, EmpCodigo)
            If TextBox34.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox34.Focus()
            Else
                Label72.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox34.Text, EmpCodigo)
            End If
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox34, Label72, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo))

        End If
    End Sub

    Private Sub TextBox34_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim StrLetras As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZ" _
            & "áéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"

        If InStr(CStr(StrLetras), CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            ' Enter continues to the kilometres field when the vehicle/driver pair is in use.
            ' Otherwise it goes to TextBox35, because the pair being empty is what leaves
            ' TextBox35 enabled.
            If KeyAscii = 13 Then
                If TextBox21.Text <> "" Or TextBox34.Text <> "" Then
                    txtKmRecorridos.Focus()
                Else
                    TextBox35.Focus()
                End If
            End If
            ' Same '*' search as the vehicle field, over CHOFERES searched by Cedula.
            If KeyAscii = 42 Then
                Call Buscar_Tabla_Ultimo("CHOFERES", "RTRIM(LTRIM(DESCHOFER))", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "Cedula", "Cedula", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox34.Tag = 0
                    TextBox34.Text = ""
                    Label72.Text = ""
                Else
                    TextBox34.Tag = Campo_clave_tablas
                    TextBox34.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", Campo_clave_tablas, EmpCodigo)
                    Label72.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCHOFER)", "CHOFERES", "CODCHOFER", Campo_clave_tablas, EmpCodigo)
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox34_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox34.KeyDown
        If (e.KeyCode = Keys.Up) Then
            TextBox21.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            ' Down follows the same branch as Enter so the two keys reach the same next field.
            If TextBox21.Text <> "" Or TextBox34.Text <> "" Then
                txtKmRecorridos.Focus()
            Else
                TextBox35.Focus()
            End If
        End If
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' Reprints the current sale. CLng throws if TextBox1 is not numeric.
        ImprimirComprobante(CLng(TextBox1.Text), True)
    End Sub

    Private Sub cmdEnviarMail_Click(sender As Object, e As EventArgs) Handles cmdEnviarMail.Click
        ' Val then CLng turns non-numeric text into "0" instead of raising an error.
        Dim codVenta As String = CStr(CLng(Val(TextBox1.Text)))
        Dim estado As String = sentFuncion.Descripcion_Tabla("ESTADOSET", "ventasde", "codventa = " & codVenta & " -------", codVenta, EmpCodigo).ToUpper

        ' Only a document whose ESTADOSET reads "APROBADO" (compared in upper case) is sent. The
        ' sending is done by VentaDE.DocumentoAprobado using the stored cdc. The button is
        ' disabled for the duration of the call to block repeated clicks.
        If estado = "APROBADO" Then
            Mensaje("Se está enviando el correo...")
            cmdEnviarMail.Enabled = False

            Dim cdc As String = sentFuncion.Descripcion_Tabla("cdc", "ventasde", "codventa = " & codVenta & " -------", codVenta, EmpCodigo)
            Dim venta As New FacturacionElectronica.VentaDE(EmpCodigo)

            venta.DocumentoAprobado(cdc)

            cmdEnviarMail.Enabled = True

        Else
            Mensaje("El comprobante aún no esta con un estado APROBADO, intente enviarlo una vez que esté aprobado")
        End If
    End Sub

    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub cmdImprimirTicketCambio_Click(sender As Object, e As EventArgs) Handles cmdImprimirTicketCambio.Click
        ' Asks for confirmation with the modal frmMensaje and reads its DialogResult after it
        ' closes.
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "¿Desea imprimir el ticket de cambio para el comprobante " + TextBox3.Text + " - " + TextBox4.Text + "?"
        frm.ShowDialog()

        If frm.DialogResult = MsgBoxResult.Yes Then
            ' nomImpresora is kept outside this method, so once a printer is found it is reused on
            ' later clicks and the lookup is skipped.
            If nomImpresora = "" Then
                Try
                    Dim varSQL As String
                    ' Finds the highest sales document type configured in DETPC for this branch
                    ' (TextBox17.Tag), this machine's IP and this company. Quotes in the IP are
                    ' doubled so they cannot break the SQL string literal.
                    varSQL = "SELECT MAX(TC.NUMTIPOCOMPRO) FROM DETPC D " &
                   "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                   "WHERE CODSUCURSAL= " & Val(TextBox17.Tag) & " AND IP = '" &
                   Replace(IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & EmpCodigo & " AND TC.VENTAS = 1 "

                    numcompro = sentFuncion.ExecuteScalar(varSQL)
                    codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)
                    If codcompro <> 0 Then

                        ' The code turns that type number into CODCOMPROBANTE and then reads the
                        ' printer rows. If several rows are returned, the last one read sets
                        ' nomImpresora. Any error is swallowed and leaves nomImpresora empty,
                        ' which leads to the "no printer" message.
                        dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, TextBox17.Tag)
                        Try
                            While dr.Read
                                nomImpresora = dr("impresora")
                            End While
                        Catch
                        Finally
                            dr.Close()
                        End Try
                    End If

                Catch
                End Try
            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                ' InputBox returns "" both on Cancel and on an empty entry, and both show the
                ' cancelled message.
                Dim cantidadTickets As String = InputBox("Ingrese la cantidad de tickets que desea imprimir:", "Cantidad de Tickets", "")

                ' Verificar si el usuario ingresó un valor
                If cantidadTickets <> "" Then
                    ' Convertir el valor ingresado a Integer
                    Dim cantidad As Integer

                    ' The count must parse as an Integer. A count of 0 or a negative number passes
                    ' TryParse but the loop 1 To cantidad prints nothing, while 3 prints three
                    ' tickets.
                    If Integer.TryParse(cantidadTickets, cantidad) Then
                        For i As Integer = 1 To cantidad
                            ImprimirTicketCambio(nomImpresora)
                        Next
                    Else
                        MsgBox("Por favor, ingrese un valor numérico válido.")
                    End If
                Else
                    MsgBox("Se canceló la operación.")
                End If
            End If
        End If
        ' The confirmation form is disposed on every path, including "No".
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Prints one change note for the sale in TextBox1 on the given printer, through the
    ''' impNotaDeCambio report.
    ''' </summary>
    Private Sub ImprimirTicketCambio(ByVal nomImpresora As String)
        Dim path As String
        Dim sis As Funcion.Sistema = New Funcion.Sistema
        Dim imp As SentInformes.Informes = New SentInformes.Informes
        path = sis.AppPath
        Try
            ' When the application path ends in "bin", the last four characters ("\bin") are
            ' removed. For example "C:\app\bin" becomes "C:\app", and the schema is then found at
            ' "C:\app\DsBalance.xsd".
            Dim last3 As String = path.Substring(path.Length - 3, 3)
            If last3 = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path += "\DsBalance.xsd"
        Dim rep = New Reportes.impNotaDeCambio

        ' Val makes a non-numeric sale number 0, and Math.Round turns the result into a whole
        ' number.
        rep.SetDataSource(imp.ImpNotaCambio(path, Math.Round(Val(TextBox1.Text)), EmpCodigo))
        rep.PrintOptions.PrinterName = nomImpresora
        Try
            ' One copy, not collated, and start and end pages 0, 0, which Crystal treats as all
            ' pages. A print error is shown, but the report is still closed and disposed and the
            ' "Imprimiendo" message still appears.
            rep.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MessageBox.Show("Error al imprimir la nota de cambio (ImprimirTicketCambio): " + vbCrLf + ex.Message)
        End Try
        rep.Close()
        rep.Dispose()

        Mensaje("Imprimiendo Ticket de Cambio...")
    End Sub

    Private Sub TextBox36_TextChanged(sender As Object, e As EventArgs) Handles TextBox36.TextChanged
        ' Mirror of the vehicle/driver rule: text in TextBox35 or TextBox36 disables the vehicle
        ' and driver codes.
        If TextBox35.Text <> "" Or TextBox36.Text <> "" Then
            TextBox21.Enabled = False
            TextBox34.Enabled = False
        Else
            TextBox21.Enabled = True
            TextBox34.Enabled = True
        End If
    End Sub

    Private Sub TextBox36_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter from the last field of this pair continues to the kilometres field.
        If KeyAscii = 13 Then
            txtKmRecorridos.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox36_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox36.KeyDown
        If (e.KeyCode = Keys.Up) Then
            TextBox35.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            txtKmRecorridos.Focus()
        End If
    End Sub

    Private Sub Panel3_Paint(sender As Object, e As PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub Label64_Click(sender As Object, e As EventArgs) Handles Label64.Click

    End Sub

    Private Sub TextBox35_TextChanged(sender As Object, e As EventArgs) Handles TextBox35.TextChanged
        If TextBox35.Text <> "" Or TextBox36.Text <> "" Then
            TextBox21.Enabled = False
            TextBox34.Enabled = False
        Else
            TextBox21.Enabled = True
            TextBox34.Enabled = True
        End If
    End Sub


    Private Sub TextBox35_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox35.KeyDown
        ' Up and Down walk TextBox34, TextBox35, TextBox36 and the kilometres field.
        If (e.KeyCode = Keys.Up) Then
            TextBox34.Focus()
        ElseIf (e.KeyCode = Keys.Down) Then
            TextBox36.Focus()
        End If
    End Sub

    Private Sub TextBox35_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox36.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(sender As Object, e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TextBox9_ReadOnlyChanged(sender As Object, e As EventArgs) Handles TextBox9.ReadOnlyChanged

    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress

    End Sub

    Private Sub txtKmRecorridos_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKmRecorridos.KeyDown
        If (e.KeyCode = Keys.Up) Then
            ' Up goes back to whichever pair is active: the driver field, or TextBox35 when the
            ' vehicle/driver pair is empty.
            If TextBox21.Text <> "" Or TextBox34.Text <> "" Then
                TextBox34.Focus()
            Else
                TextBox35.Focus()
            End If
        ElseIf (e.KeyCode = Keys.Down) Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub txtKmRecorridos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKmRecorridos.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Only characters found in StringNumeros are accepted. Enter moves on to TextBox9 only if
        ' StringNumeros contains it.
        If InStr(StringNumeros, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub lblDatoComprobanteDE_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
        ' Opens the electronic-document details for the current sale as a modal dialog and
        ' disposes it afterwards. Val turns a blank number into 0.
        Dim frmDatosDE As New FacturacionElectronica.DatosComprobanteDE(CLng(Val(TextBox1.Text.Trim)), FacturacionElectronica.VentaDE.getDatosTabla, UsuCodigo, EmpCodigo, NumSistemas)
        frmDatosDE.ShowDialog()
        frmDatosDE.Dispose()
    End Sub

    Private Sub txtKmRecorridos_Validated(sender As Object, e As EventArgs) Handles txtKmRecorridos.Validated

        If cmdGrabar.Enabled = True Then
            ' While editing, the kilometres must be 1 to 999 with no leading zero. For example
            ' "250" passes, while "0", "050", "1000" and an empty box fail, and a failure clears
            ' the box and keeps focus there.
            If Not Regex.IsMatch(txtKmRecorridos.Text.Trim, "^[1-9]\d{0,2}$") Then
                Mensaje("Los km a recorrer deben contener tres dígitos o menos")
                txtKmRecorridos.Text = ""
                txtKmRecorridos.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox9_StyleChanged(sender As Object, e As EventArgs) Handles TextBox9.StyleChanged

    End Sub

End Class
End Namespace
