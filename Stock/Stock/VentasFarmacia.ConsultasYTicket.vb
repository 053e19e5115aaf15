' Handles keyboard entry, lookups, printing and the consultation screens for a pharmacy sale form,
' as one partial piece of VentasFarmacia. Key handlers filter characters, move focus on Enter and
' the arrow keys, and open table searches on '*'. Each search stores the found key in the box's
' Tag and its description in a paired label. Validated handlers check codes against the database
' only while cmdGrabar is enabled, using the shared sentFuncion and funcion helpers. Printing
' needs a saved voucher number in TextBox1: tickets go through informe.ImprimirBoletaVenta to a
' printer read from DETPC, and orders and drafts go through Crystal Reports.
Imports vbWindowsUI
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports advanceMenu.Form1
Imports System.Resources
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MetroFramework
Imports Stock.VisualizaServicesCMD
Imports Stock.cmdCargar
Imports Stock.cmdNuevo
Imports Stock.cmdBorrar
Imports Stock.cmdGrabar

Namespace Stock
    Partial Public Class VentasFarmacia
        Inherits System.Windows.Forms.Form

        'CLIENTE EVENTUAL PEDIDOS
        Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
            ' Arrow keys jump straight to neighbouring fields, and Left goes back to TxtMoneda3;
            ' any other key falls through untouched.
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
                Case Keys.Down
                    TxtMoneda4.Focus()
                Case Keys.Left
                    TxtMoneda3.Focus()

            End Select
        End Sub

        Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
            Dim TeclaAscii As Short
            TeclaAscii = Asc(e.KeyChar)
            ' Only digits, '/', backspace (8), Enter (13) and '*' pass. Any other character is
            ' zeroed and marked handled so it never reaches the box. Enter is not swallowed; it
            ' also moves focus on to TxtMoneda30.
            If InStr("0123456789" & "/" & Chr(8) & Chr(13) & "*", Chr(TeclaAscii)) = 0 Then
                TeclaAscii = 0
            Else
                If TeclaAscii = 13 Then
                    TxtMoneda30.Focus()
                End If
            End If
            If TeclaAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        '************************************************************************************Separar
        Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
            ' MoverLinea gets the focused control with True on entry and False on leave, so
            ' whatever it marks stays in step with focus.
            MoverLinea(sender, True)
        End Sub

        Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
            MoverLinea(sender, False)
        End Sub

        Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
            Dim TeclaAscii As Short
            TeclaAscii = Asc(e.KeyChar)
            ' Uses the same character filter as TxtMoneda29, but Enter here advances to
            ' TxtMoneda4, which closes the pair.
            If InStr("0123456789" & "/" & Chr(8) & Chr(13) & "*", Chr(TeclaAscii)) = 0 Then
                TeclaAscii = 0
            Else
                If TeclaAscii = 13 Then
                    TxtMoneda4.Focus()
                End If
            End If
            If TeclaAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
                Case Keys.Down
                    TxtMoneda4.Focus()
                Case Keys.Left
                    ' Left returns to the first box of the pair.
                    TxtMoneda29.Focus()
            End Select
        End Sub


        Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
            ' Runs only while cmdGrabar is enabled, so moving through a record that is not being
            ' edited triggers no lookups or messages.
            If cmdGrabar.Enabled Then
                ' An empty code stops here after the message, leaving Tag and Label36 as they
                ' were.
                If TextBox23.Text.Trim.Length = 0 Then
                    Mensaje("Determine si la operación es o no una consulta.")
                    Exit Sub
                End If

                ' Clearing first means a failed lookup leaves the label blank instead of showing
                ' the previous driver.
                Label36.Text = ""
                ' Validar_Tabla returns the CODCHOFER key for the typed NUMCHOFER within
                ' EmpCodigo. The Tag keeps that key, and 0 is read below as "not found".
                TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                If TextBox23.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Dim mdescr As String
                    mdescr = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                    Label36.Text = mdescr
                End If
            End If
        End Sub

        ''' <summary>
        ''' This handler and the next two only move focus on the Up and Down keys, linking TextBox7,
        ''' TextBox21, TextBox23, TextBox20, TextBox27 and TextBox28.
        ''' </summary>
        Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox7.Focus()
                Case Keys.Down
                    TextBox20.Focus()
            End Select
        End Sub

        Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox23.Focus()
                Case Keys.Down
                    TextBox27.Focus()
            End Select
        End Sub

        Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox28.Focus()
                Case Keys.Down
                    TextBox20.Focus()
            End Select
        End Sub

        Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
            Dim TeclaAscii As Short
            TeclaAscii = Asc(e.KeyChar)
            If TeclaAscii = 13 Then
                TextBox20.Focus()
            End If
            ' '*' (42) opens the driver search and swallows the key so it never lands in the text.
            ' The search writes its description to Label36, the same label Validated fills.
            If TeclaAscii = 42 Then
                Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Consulta/Procedimiento", "", "", "", "", "", "", "", "", "", "", "")
                ' Campo_clave_tablas is the shared result of the search. A value of 0 means the
                ' search closed without a choice, so the box and label keep their contents.
                If Campo_clave_tablas <> 0 Then
                    TextBox23.Tag = Campo_clave_tablas
                    TextBox23.Text = Campo_numero_tablas
                    Label36.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
            If TeclaAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
            Dim TeclaAscii As Short
            TeclaAscii = Asc(e.KeyChar)
            If TeclaAscii = 13 Then
                TextBox2.Focus()
            End If
            ' The search opens only when the box is editable. On a read-only box, '*' skips the
            ' search and is not marked handled here.
            If (TeclaAscii = 42) And TextBox24.ReadOnly = False Then
                ' The search grid also shows the PORCENTAJE column under the heading Porcentaje.
                Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox24.Tag = Campo_clave_tablas
                    TextBox24.Text = Campo_numero_tablas
                    Label43.Text = Campo_descripcion_tablas
                End If
                e.Handled = True

            End If

            If TeclaAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox5.Focus()
                Case Keys.Down
                    TextBox2.Focus()
            End Select
        End Sub
        Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
            If cmdGrabar.Enabled Then
                If TextBox24.Text.Trim.Length = 0 Then
                    Mensaje("Debe ingresar la Condición de Pago")
                    Exit Sub
                End If
                ' The code is uppercased before the lookup, so the box shows, and Validar_Tabla
                ' receives, the uppercase form.
                TextBox24.Text = TextBox24.Text.ToUpper
                Label43.Text = ""
                TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                If TextBox24.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Dim mdescr As String
                    mdescr = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                    Label43.Text = mdescr
                    ' porcen is a form-level field that keeps the PORCENTAJE of the last condition
                    ' validated here.
                    porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                    ' A found key of 2 sets TextBox13 to 1, and any other found key sets it to 0.
                    ' For example, key 2 gives "1" and key 5 gives "0", so TextBox13 always
                    ' follows the last valid condition.
                    If TextBox24.Tag = 2 Then
                        TextBox13.Text = 1
                    Else
                        TextBox13.Text = 0
                    End If
                End If
            End If
        End Sub

        Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
            ' TextBox1 holds the saved voucher number. While it is empty the voucher is not saved,
            ' so printing is refused.
            If TextBox1.Text.Length = 0 Then
                MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If
            ' TextBox3's validation runs first, so the voucher type is checked before its text
            ' chooses the print path below.
            TextBox3_Validated(Me, Nothing)
            '25/05/2021
            If TextBox3.Text.Trim = "FAC" Then
                ImprimirComprobante()
            ElseIf TextBox3.Text.Trim = "TICK" Or TextBox3.Text.Trim = "AUI" Then
                ModuloCodigo = "Reimprimir como original"
                ' ModuloCodigo names the menu permission being checked; a nonzero result from
                ' Entrar_OpciondeMenu lets the user answer the reprint question.
                If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) <> 0 Then
                    If MsgBox("¿Desea Reimprimir como Original?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Venta") = MsgBoxResult.Yes Then
                        banimpreso = 0

                        ' actualizarImpreso receives the voucher number only when the user answers
                        ' Yes.
                        funcion.actualizarImpreso(TextBox1.Text)

                    Else
                        banimpreso = 1
                    End If
                Else
                    banimpreso = 1
                End If

                '///modificado 27/06/2022
                banimpreso = 1
                Imprimir_Ticket()
            End If


        End Sub

        Private Sub Imprimir_Ticket()
            ' The loop repeats until a valid printer name is found or the user presses Cancel. If
            ' nomImpresora is already set, the loop is skipped entirely.
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The printer name comes from DETPC, narrowed by branch (txtNumSucursal.Tag),
                    ' voucher type (TextBox3.Tag) and the IpMaquina2 address.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina2, EmpCodigo)
                    Dim pImpresora As New PrintDocument
                    pImpresora.PrinterSettings.PrinterName = nomImpresora
                    ' PrinterSettings.IsValid is false when no installed printer has that name, so
                    ' clearing nomImpresora sends the loop round again.
                    If Not pImpresora.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    ' The PrintDocument only tests the name, so it is disposed on every pass.
                    pImpresora.Dispose()
                Else
                    Exit Do
                End If
            Loop
            ' The name can still be empty here only after Cancel.
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
                Exit Sub
            End If

            ' The two branches differ only in tipoimpresion (1 or 0), the branch code passed
            ' (SucCodigo or txtNumSucursal.Tag) and the last argument (0 or banimpreso).
            If RadioButton2.Checked = True Then
                Dim descolect As String
                ' descolect is the collector description for NumCobrador and is handed to the
                ' ticket routine.
                descolect = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)

                '*******************************************************************************************
                '***********************   PARAMETRO PARA SABER QUE PUERTO UTILIZAR   **********************
                '*******************************************************************************************
                'OBTENER PUERTO DE LA IMPRESION
                'Agregado 11-10-2019

                puerto = puertoTicket

                ' CONVERT style 103 renders the date as dd/mm/yyyy, and ISNULL turns a missing
                ' date into '', so FechaValidez and Desdevalidez are plain strings. These three
                ' DETPC lookups use IpMaquina.
                FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Desdevalidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),DESDEVALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Dim tipoimpresion As Int64
                'Creado 21-05-2020 (Tipo De Impresion Para Impresora Matricial)
                tipoimpresion = 1
                ' Also passes the Label39 text, the form-level vuelto and the ticket port, plus
                ' NroTimbrado alongside the DETPC timbrado. The last argument is fixed at 0 in
                ' this branch.
                informe.ImprimirBoletaVenta(TextBox6.Text, nomImpresora, Val(TextBox1.Text), SucCodigo, descolect, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, Desdevalidez, UsuCodigo, tipoimpresion, "", 0)
            Else
                Dim tipoimpresion As Int64
                tipoimpresion = 0
                Dim descolect As String
                descolect = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)

                '*******************************************************************************************
                '***********************   PARAMETRO PARA SABER QUE PUERTO UTILIZAR   **********************
                '*******************************************************************************************
                'OBTENER PUERTO DE LA IMPRESION
                'Agregado 11-10-2019
                puerto = puertoTicket

                FechaValidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),VALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                timbradopc = funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                Desdevalidez = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(20),DESDEVALIDEZ,103),'')", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                ' Unlike the other branch, this one passes banimpreso as the final argument and
                ' uses the branch code from txtNumSucursal.Tag.
                informe.ImprimirBoletaVenta(TextBox6.Text, nomImpresora, Val(TextBox1.Text), txtNumSucursal.Tag, descolect, canDecimales, EmpCodigo, Label39.Text, vuelto, puerto, NroTimbrado, timbradopc, FechaValidez, Desdevalidez, UsuCodigo, tipoimpresion, "", banimpreso)
            End If
        End Sub

        Private Sub consultaproductos()
            ' Searches PRODUCTOS by barcode and adds columns for the original code and the entry
            ' date. Each extra column is wrapped in ISNULL, so missing values show blank.
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End Sub

        Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
            consultaproductos()
        End Sub

        Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
            ' TextBox2.Tag holds the selected client key; 0 or less means no client has been
            ' chosen.
            If TextBox2.Tag > 0 Then
                consultaClientes()
            Else
                MsgBox("Debe seleccionar un cliente para visualizar sus datos...")
            End If
        End Sub

        Private Sub consultaClientes()
            Dim obj As New Cliente

            ' The Cliente form gets the client key in its TextBox1.Tag and Tag = 1. The dialog
            ' result is not used afterwards.
            obj.TextBox1.Tag = TextBox2.Tag
            obj.Tag = 1
            obj.ShowDialog()
            If obj.DialogResult = Windows.Forms.DialogResult.OK Then

            End If
            ' A form shown with ShowDialog is not disposed when it closes, so Dispose is called
            ' explicitly; the other consultation methods follow the same pattern.
            obj.Dispose()
        End Sub

        'PEDIDO SENTENCIAS
        Private Sub consultaFichas()
            ' Opens ClientesFichas for the selected client, passing the key the same way
            ' consultaClientes does.
            Dim registro As New ClientesFichas
            registro.TextBox1.Tag = TextBox2.Tag
            registro.Tag = 1
            registro.ShowDialog()
            If registro.DialogResult = Windows.Forms.DialogResult.OK Then
            End If
            registro.Dispose()
        End Sub

        Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            consultaExtracto()
        End Sub

        Private Sub consultaExtracto()
            ' Opens Cliente without a key or Tag, unlike consultaClientes.
            Dim obj As New Cliente
            obj.ShowDialog()
            If obj.DialogResult = Windows.Forms.DialogResult.OK Then
            End If
            obj.Dispose()
        End Sub

        Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            ' These shortcuts reuse the button handlers with Nothing as event args. Keys pressed
            ' inside child controls reach this form handler only when KeyPreview is on. F1 saves
            ' only while cmdGrabar has a caption.
            If e.KeyCode = Keys.F1 And cmdGrabar.Text <> "" Then
                cmdGrabar_Click(Me, Nothing)
            End If
            If e.KeyCode = Keys.F2 Then
                cmdImprimir_Click(Me, Nothing)
            End If
            If e.KeyCode = Keys.F3 Then
                ConsultaCli_Click(Me, Nothing)
            End If
            If e.KeyCode = Keys.F4 Then
                cmdPedido_Click(Me, Nothing)
            End If
            If e.KeyCode = Keys.F5 Then
                cmdImpBorrador_Click(Me, Nothing)
            End If
            If e.KeyCode = Keys.F6 Then
                Button1_Click(Me, Nothing)
            End If
        End Sub

        Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
            Dim TeclaAscii As Short
            TeclaAscii = Asc(e.KeyChar)
            ' Only digits, Enter and backspace pass here; '/' and '*' are rejected, unlike the
            ' TxtMoneda boxes.
            If InStr("0123456789" & Chr(13) & Chr(8), Chr(TeclaAscii)) = 0 Then
                TeclaAscii = 0
            Else
                If TeclaAscii = 13 Then
                    TextBox22.Focus()
                End If
            End If
            If TeclaAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    NumericUpDown1.Focus()
                Case Keys.Down
                    TextBox22.Focus()

            End Select
        End Sub

        Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
            If TextBox26.Text.Length > 0 Then
                If Val(TextBox26.Text) > 0 Then
                    ' Adds the number of days to the date in TextBox5. For example, 30 puts
                    ' TextBox22 thirty days later. Zero, negative or non-numeric entries leave
                    ' TextBox22 unchanged, and TextBox5 must hold a date CDate can parse.
                    TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))
                End If
            End If
        End Sub
        Private Sub cmdPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
            ' Uses the same guard as ConsultaCli, so no client sheet opens without a selected
            ' client.
            If TextBox2.Tag > 0 Then
                consultaFichas()
            Else
                MsgBox("Debe seleccionar un cliente para visualizar sus datos...")
            End If

        End Sub

        Private Sub ImprimirPedido()
            Dim frmMsg As New frmMensaje
            frmMsg.lblMensaje.Text = "Desea imprimir el Pedido"
            frmMsg.ShowDialog()
            ' Only a Yes from the frmMensaje dialog continues; any other answer just disposes the
            ' dialog.
            If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                'OBTENER EL COMPROBANTE
                Dim CodComprobante As Long
                Dim impresoraPedido As String = ""
                ' Finds the key of voucher type PED, where 0 means the type is not defined for the
                ' company.
                CodComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "PED", EmpCodigo)
                If CodComprobante = 0 Then
                    Mensaje("Debe tener el tipo de comprobante PED - PEDIDO asignado a una impresora y para su máquina...")
                Else
                    Try
                        ' If no row is read or the query fails, the errors are swallowed and
                        ' impresoraPedido stays empty, so the order is not printed.
                        dr = sentdetpc.Ultimo(CodComprobante, IpMaquina, EmpCodigo, SucCodigo)
                        Try
                            ' If several rows are read, the impresora value of the last row wins.
                            While dr.Read
                                impresoraPedido = dr.Item("impresora")
                            End While
                        Catch
                        Finally
                            dr.Close()
                        End Try
                    Catch ex As Exception
                    End Try
                End If

                ' An empty name covers both a missing PED type and a failed or empty printer
                ' lookup.
                If impresoraPedido = "" Then
                    Mensaje("No ha seleccionado una impresora")
                Else
                    ImpPedido(impresoraPedido)
                End If
            End If
            frmMsg.Dispose()

        End Sub
        Private Sub ImpPedido(ByVal nomImpresora As String)
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso")
                Exit Sub
            Else
                Mensaje("Imprimiendo comprobante")
                ' reporte is a form-level field. It is closed and disposed right after printing,
                ' so it does not stay open here.
                reporte = New Reportes.impPedido
                reporte.SetDataSource(informe.ImpPedido(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                ' PrintToPrinter(1, False, 0, 0) prints one copy, uncollated, and 0 for both start
                ' and end page prints every page.
                reporte.PrintToPrinter(1, False, 0, 0)
                reporte.Close()
                reporte.Dispose()
            End If
        End Sub
        Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
            ' An empty entry becomes 0 so the checks below have a number. A Validated handler
            ' cannot cancel, so focus is pushed back instead. For example, with comision 10,
            ' typing 12 shows the limit message and returns focus to the box.
            If TxtMoneda30.Text = "" Then TxtMoneda30.Text = 0
            If Val(TxtMoneda30.Text) < 0 Then
                Mensaje("Ingrese un valor correcto")
                TxtMoneda30.Focus()
            End If
            If Val(TxtMoneda30.Text) > comision Then
                Mensaje("Este porcentaje no puede superar el máximo permitido")
                TxtMoneda30.Focus()
            End If
        End Sub

        ''' <summary>
        ''' The same saved-voucher check as cmdImprimir guards the draft preview.
        ''' </summary>
        Private Sub cmdImpBorrador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpBorrador.Click
            If TextBox1.Text.Length = 0 Then
                MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
                Exit Sub
            End If

            '08/06/2022
            imprimirBorrador()


        End Sub
        Private Sub imprimirBorrador()
            ' The draft opens in a non-modal viewer. Ver and reporte are form fields replaced on
            ' each call, so the viewer keeps its report after this method returns.
            Ver = New VerInformes
            reporte = New Reportes.infFacturaBorrador
            reporte.SetDataSource(informe.impFacturaBorrador(EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales))
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Ver.Show()
        End Sub

        Private Sub CalculaPromedioComision()
            ' Averages Porcencomi over all detVentas rows and rounds to two places. For example,
            ' 10, 20 and 25 give 55 / 3 = 18.333…, which becomes 18.33. Math.Round defaults to
            ' round-half-to-even, so 18.335 becomes 18.34. At least one row is required, because
            ' Decimal.Divide throws DivideByZeroException when the count is 0.
            promediocomision = 0
            Dim sumatorio As Decimal = 0
            Dim int As Integer
            ' The counter runs from 1 to Count and indexes int - 1, covering rows 0 through Count
            ' - 1.
            For int = 1 To detVentas.Rows.Count
                sumatorio += detVentas.Rows(int - 1)("Porcencomi")
            Next
            promediocomision = Decimal.Divide(sumatorio, detVentas.Rows.Count)
            promediocomision = Math.Round(promediocomision, 2)
        End Sub

        Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
            Dim reg As New RangoExtractoCuentaParaClientes
            ' Both ends of the range get the same client text, so the statement covers one client.
            ' The form's Validated handlers are called directly to resolve both ends before it is
            ' shown.
            reg.TextBox1.Text = TextBox2.Text
            reg.TextBox2.Text = TextBox2.Text
            reg.TextBox1_Validated(reg, Nothing)
            reg.TextBoX2_Validated(reg, Nothing)
            reg.ShowDialog()
            reg.Dispose()
        End Sub
        Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
            ' F9 opens the product search. The key event args are forwarded as the click handler's
            ' args.
            If e.KeyCode = Keys.F9 Then ConsultaPro_Click(sender, e)
        End Sub
    End Class
End Namespace
