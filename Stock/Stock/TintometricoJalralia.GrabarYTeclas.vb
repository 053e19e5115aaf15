' Saves a tint-mix sale from this form and drives its keyboard entry. Grabar is the main path: it
' checks that detail lines exist, checks the tint fields, turns the base, line and size choices
' into numbers, asks whether the invoice will be sent, validates the header, and applies credit
' checks to credit sales. It then inserts through SentTintometrico.InsertarConVentas or updates
' through SentTintometrico.Modificar, depending on cmdGrabar's caption. The form-level fields
' base, marca and medida are reset and then filled, in that order, before either call reads them.
' The other handlers move focus on arrow keys and Enter, filter typed characters, and recompute
' TxtMoneda2 from quantity and price.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports Funcion
Imports SentInformes


Namespace Stock
Partial Public Class TintometricoJalralia
    Inherits System.Windows.Forms.Form

#Region "Eventos y Metodos del formulario"

    'PROCEDIMIENTO UTILIZADO PARA GRABAR NUESTRO COMPROBANTE
    Private Sub Grabar()
        Dim strDir As String
        Dim sistema As New Sistema
        Dim inf As New Informes
        Dim verInforme As New VerInformes
        strDir = sistema.AppPath(False)
        ' Zeroed so that a radio group with nothing checked sends 0 rather than the value from an
        ' earlier save, because Carga_base_medida_marca assigns only when a button is checked.
        base = 0
        marca = 0
        medida = 0
        Dim codComprobante, electronico As String
        ' An empty detVentas stops the save with a message, and nothing else in this method runs.
        If detVentas.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox2.Text & " no contiene lineas de Detalle ")
        Else
            ' Verificar_datos_tintometrico reports the first missing tint field.
            ' Carga_base_medida_marca then fills base, marca and medida, which were zeroed above.
            Verificar_datos_tintometrico()
            Carga_base_medida_marca()
            Dim enviar As Boolean = False
            Dim frmmsj As New frmMensaje
            frmmsj.lblMensaje.Text = "Esta factura sera enviada?"
            ' The answer picks the code placed in TextBox27: Yes gives "002" and any other result
            ' gives "001". Its Validated handler is called directly so the form reacts as if the
            ' code had been typed, and TextBox27.Tag is later passed to InsertarConVentas.
            frmmsj.ShowDialog()
            If frmmsj.DialogResult = Windows.Forms.DialogResult.Yes Then
                frmmsj.lblMensaje.Focus()
                TextBox27.Text = "002"
                TextBox27_Validated(Nothing, Nothing)
                enviar = True
            Else
                TextBox27.Text = "001"
                TextBox27_Validated(Nothing, Nothing)
                TextBox28.Focus()
                enviar = False
            End If
            ' The header checks run in this order and stop at the first empty field, focusing it.
            ' Nothing is saved in that case.
            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese Comprobante")
                TextBox2.Focus()
            ElseIf TextBox15.Text.Trim = "" Then
                Mensaje("Ingrese Vendedor")
                TextBox15.Focus()
            ElseIf TextBox16.Text.Trim = "" Then
                Mensaje("Ingrese Condición de Pago")
                TextBox16.Focus()
            ElseIf TextBox17.Text.Trim = "" Then
                Mensaje("Ingrese Lista de Precio")
                TextBox17.Focus()
            Else
                ' A sale counts as credit when RadioButton2 is checked or the payment condition
                ' code is "002". Both client flags are looked up by NUMCLIENTE through ISNULL. A
                ' null BLOQUEADO therefore reads as not blocked, and a null CLIENTECREDITO reads
                ' as not a credit client, which refuses the sale.
                If RadioButton2.Checked = True Or TextBox16.Text = "002" Then
                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo, "")
                    clientecredito = sentFuncion.Validar_Tabla("ISNULL(CLIENTECREDITO,0)", "CLIENTES", "NUMCLIENTE", TextBox4.Text, Principal.EmpCodigo, "")
                    If bloqueado = 1 Then
                        MsgBox("Este cliente no puede facturar credito", MsgBoxStyle.Information, "Cliente bloqueado")
                        Exit Sub
                    End If
                    If clientecredito = 0 Then
                        MsgBox("Este cliente no es cliente a credito", MsgBoxStyle.Information, "Cliente a credito")
                        TextBox16.Focus()
                        Exit Sub
                    End If
                    ' The limit is read from the value behind the shown text, so "1.500,50" reads
                    ' as 1500.50.
                    Dim montoLimite As Decimal = TxtMoneda25.ValorDecimal
                    ' Exposure is totalcheques plus this sale's amount in TxtMoneda7, with the
                    ' exchange factor fixed at 1. Example: totalcheques 200000 and an amount of
                    ' 300000 give 500000, which is refused against a limit of 400000.
                    total = 0
                    Dim importe As Decimal
                    Dim cambio As Decimal = 1
                    importe = CDec(TxtMoneda7.Text)
                    total = totalcheques + importe * cambio
                    ' dif is rounded to canDecimales places and is used only in the message below.
                    dif = Math.Round(total - LimiteCredito, canDecimales)
                    If total > montoLimite Then
                        Mensaje("Este cliente supera su límite de crédito definido")
                        MsgBox("Este cliente supera por " & dif & " su límite de crédito definido", MsgBoxStyle.Information, "Saldo Supera Límite")
                        TextBox1.Focus()
                        Exit Sub
                    End If
                End If
                ' The button caption selects the mode: "&Grabar" inserts a new record, and any
                ' other caption updates the record keyed by TextBox100.Tag.
                If cmdGrabar.Text = "&Grabar" Then
                    ' Header values are passed by their Tag (internal codes) rather than their
                    ' shown text, together with both detail tables. The returned code is written
                    ' into TextBox100, and 0 means nothing was stored.
                    TextBox100.Text = SentTintometrico.InsertarConVentas(Principal.UsuCodigo, Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, Val(TextBox13.Tag), Val(TextBox4.Tag), Val(TextBox6.Tag), detVentas, detCobranza, TextBox15.Tag, TextBox16.Tag, Val(GroupBox4.Tag), TextBox17.Tag, TextBox14.Text, comision, Principal.NroTimbrado, Fecha1.Text, TextBox27.Tag, TextBox28.Tag, serie, fechainciovalidez, Principal.CODINDICADORPRESENCIA, Principal.CODTIPOTRANSACCION, Label38.Tag, medida, "0")
                    If CDbl(TextBox100.Text.Trim) <> 0 Then
                        Mensaje("Registro guardado correctamente")
                        ' From the new tint record the code looks up the sale, then that sale's
                        ' voucher type, then the type's ELECTRONICO flag. Electronic sales are
                        ' sent and printed here, and other sales are printed after the form
                        ' reloads below.
                        codventatinto = sentFuncion.Validar_Tabla("CODVENTA", "TINTOMETRICO", "CODTINTOMETRICO", TextBox100.Text, Principal.EmpCodigo & "  ", "")
                        codComprobante = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codventatinto, Principal.EmpCodigo)
                        electronico = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, Principal.EmpCodigo)
                        If electronico = "1" Then
                            EnviarVentaElectronica(codventatinto)
                            ImprimirComprobante2(codventatinto)
                        End If
                    Else
                        Mensaje("El registro no se ha guardado")
                        Exit Sub
                    End If
                Else
                    ' An update sends only base, marca, medida, the three amount fields and the
                    ' preparer, keyed by TextBox100.Tag.
                    TextBox100.Text = SentTintometrico.Modificar(Principal.UsuCodigo, Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, base, marca, medida, TxtMoneda5.Text, TxtMoneda1.Text, TxtMoneda2.Text, Val(TextBox6.Tag), Val(TextBox100.Tag))
                    If CDbl(TextBox100.Text.Trim) <> 0 Then
                        Mensaje("Registro Modificado")
                    Else
                        Mensaje("Registro No se Modifico")
                        Exit Sub
                    End If
                End If
                ' After an update the caption goes back to "&Grabar" and the form stays on the
                ' record. After an insert the form reloads and clears the header, then rebinds and
                ' starts a new entry.
                If cmdGrabar.Text = "&Grabar Mod." Then
                    cmdGrabar.Text = "&Grabar"
                    HabilitarBotones()
                Else
                    CargarDatos = True
                    Limpiar_cabecera()
                    VerificarDatos()
                    HabilitarBotones()
                    ' Moves to the last row of dtCodigo, for example position 24 when there are 25
                    ' rows.
                    Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                    AsignarDataBinds()
                    ' electronico is the text "0" or "1" read above, so only a non-electronic
                    ' voucher is printed here.
                    If CDbl(electronico) = 0 Then ImprimirComprobante()
                    Nuevo()
                End If
            End If
        End If
    End Sub
    'FIN DE PROCEDIMIENTO UTILIZADO PARA GRABAR


    Private Function MakeTableFpago()
        ' Builds the empty detCobranza schema that Grabar passes to InsertarConVentas and that
        ' MakeTotalesCobranza2 sums. Importe and Vencimiento are text columns, so amounts are
        ' converted when they are added up.
        detCobranza = New DataTable("detCobranza")
        Dim Lin As New DataColumn("Lin", GetType(Int64))
        Dim cuota As New DataColumn("Cuota", GetType(Int64))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim VencimientoDatos As New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(VencimientoDatos)
    End Function


    'PROCEDIMIENTO QUE LLAMA AL INFORME GENERADO
    Private Sub infTintometrico()

        ' Asks whether to print. On Yes it runs TextBox13's Validated handler with an empty
        ' argument before calling ImprimirComprobante.
        Dim strDir As String
        Dim sistema As New Sistema
        Dim inf As New Informes
        Dim verInforme As New VerInformes
        strDir = sistema.AppPath(False)
        Dim frmmsj As New frmMensaje
        frmmsj.lblMensaje.Text = "Desea Imprimir esta Factura"
        frmmsj.ShowDialog()
        frmmsj.cmdNo.Focus()
        Dim args As System.EventArgs
        If frmmsj.DialogResult = Windows.Forms.DialogResult.Yes Then
            TextBox13_Validated(Me, args)
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' Checks the tint fields in this order and reports only the first one that is empty or
    ''' unselected, moving focus to it. It returns nothing and changes only the focus.
    ''' </summary>
    Private Sub Verificar_datos_tintometrico()
        If TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese Código de Color")
            TextBox7.Focus()
        ElseIf TextBox8.Text.Trim = "" Then
            Mensaje("Ingrese Observación")
            TextBox8.Focus()
        ElseIf TxtMoneda3.Text.Trim = "" Then
            Mensaje("Ingrese Monto")
            TxtMoneda3.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese Código de Cliente")
            TextBox4.Focus()
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese Preparador")
            TextBox6.Focus()
        ElseIf TxtMoneda4.Text.Trim = "" Then
            Mensaje("Ingrese Cantidad")
            TxtMoneda4.Focus()
        ElseIf rbBase1.Checked = False And rbBase2.Checked = False And rbBase3.Checked = False And rbBase4.Checked = False And rbBase5.Checked = False And rbBase5.Checked = False And rbBase6.Checked = False And rbBase7.Checked = False Then
            Mensaje("Ingrese una Base")
            rbBase1.Focus()
        ElseIf rbMedida13.Checked = False And rbMedida14.Checked = False And rbMedida15.Checked = False Then
            Mensaje("Ingrese una Medida")
            rbMedida13.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Turns the choices into the numbers sent to the database: base is 1 to 7 for rbBase1 to
    ''' rbBase7, and medida is 0, 1 or 2 for rbMedida13, 14 or 15. marca is the CODLINEA of the line
    ''' whose NUMLINEA is in TextBox29, limited to lines flagged TINTOMETRICO=1.
    ''' </summary>
    Private Sub Carga_base_medida_marca()
        If rbBase1.Checked = True Then
            base = 1
        ElseIf rbBase2.Checked = True Then
            base = 2
        ElseIf rbBase3.Checked = True Then
            base = 3
        ElseIf rbBase4.Checked = True Then
            base = 4
        ElseIf rbBase5.Checked = True Then
            base = 5
        ElseIf rbBase6.Checked = True Then
            base = 6
        ElseIf rbBase7.Checked = True Then
            base = 7
        End If
        ' The looked-up code is kept in TextBox29.Tag as well as in marca.
        TextBox29.Tag = sentFuncion.Validar_Tabla_Where("CODLINEA", "LINEA", "NUMLINEA", TextBox29.Text, Principal.EmpCodigo, "AND TINTOMETRICO=1", "")
        marca = TextBox29.Tag

        If rbMedida13.Checked = True Then
            medida = 0
        ElseIf rbMedida14.Checked = True Then
            medida = 1
        ElseIf rbMedida15.Checked = True Then
            medida = 2
        End If
    End Sub
    ''' <summary>
    ''' Adds the Importe of every detCobranza row into TxtMoneda14 and then reformats the field.
    ''' Example: rows of "100000" and "50000" give 150000, and no rows give 0.
    ''' </summary>
    Private Sub MakeTotalesCobranza2()

        Dim TotalImpotrte As Decimal
        Dim Cont As Integer
        Dim totalRow As Integer
        totalRow = detCobranza.Rows.Count
        For Cont = 1 To totalRow
            TotalImpotrte = TotalImpotrte + detCobranza.Rows(Cont - 1).Item("Importe")
        Next
        TxtMoneda14.Text = TotalImpotrte
        TxtMoneda14.TextoText(TxtMoneda14.Text)

    End Sub

#End Region


#Region "GotFocus y LostFocus"

    ''' <summary>
    ''' Entering the first tint field calls HabilitarCliente(False), but only while TextBox4 is
    ''' still enabled. Every line field here calls MoverLinea with True when it gets focus.
    ''' </summary>
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        If TextBox4.Enabled = True Then
            HabilitarCliente(False)
        End If
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Leaving a line field calls MoverLinea with False, which pairs with the True call made on
    ''' focus.
    ''' </summary>
    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub TextBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, False)

    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)

    End Sub

    Private Sub TextBox11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
#End Region


#Region "Evento KeyPress y KeyDown"
    ''' <summary>
    ''' Esc (key code 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Up and Down step between header fields in a fixed order; this field sits between TextBox17
    ''' and TxtMoneda5.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox29 and Down goes to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' With TextBox4 read-only, Down goes to TxtMoneda2. Otherwise it goes to TextBox19, and the
    ''' product is computed after focus has moved.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                If TextBox4.ReadOnly = True Then
                    ' TxtMoneda2 is quantity times price. Example: 3 × 45000 = 135000. An empty
                    ' field leaves it as it is.
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda5.Text)

                    TxtMoneda2.Focus()
                Else
                    TextBox19.Focus()

                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda5.Text)
                End If
        End Select

    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down refreshes TxtMoneda2 before moving to TextBox1. Example: quantity 2 and price 10000
    ''' give 20000.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()

            Case Keys.Down
                ' TxtMoneda2 is cleared when either source field is empty.
                If TxtMoneda1.Text = "" Or TxtMoneda5.Text = "" Then
                    TxtMoneda2.Text = ""
                Else
                    TxtMoneda2.Text = CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda5.Text)
                End If
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox6 and Down goes on to TextBox1.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The eight tint line fields form a ring on the arrow keys: TextBox7, TextBox8, TxtMoneda4,
    ''' TextBox10, TextBox11, TextBox12, TxtMoneda3, TxtMoneda6 and back to TextBox7. Up walks the
    ''' ring backwards.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter writes "linea" into txtFocus before focusing it, so the text is already there when
    ''' txtFocus gets focus. Only a null character is swallowed.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' A character not found in Principal.StringCadena is dropped by marking the event handled.
    ''' Enter on an empty TextBox1 jumps to cmdGrabar, which ends line entry; with a value, Enter
    ''' moves on to TxtMoneda5.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                If TextBox1.Text.Trim = "" Then
                    cmdGrabar.Focus()

                Else
                    TxtMoneda5.Focus()
                End If

            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Uses the same filter as TextBox1; Enter moves to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda2.Focus()
            End If
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Accepts only digits, Backspace (8), Enter (13) and '*', and swallows any other key. Enter
    ''' moves to TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim Cadena As Object = "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(Cadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Uses the same key filter as TxtMoneda5. Enter refreshes TxtMoneda2 as Down does, then always
    ''' moves to TextBox19 whatever TextBox4's state. The Down arrow goes to TxtMoneda2 instead when
    ''' TextBox4 is read-only.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim Cadena As Object = "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(Cadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                If TextBox4.ReadOnly = True Then
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda5.Text)

                    TextBox19.Focus()
                Else
                    If TxtMoneda1.Text <> "" AndAlso TxtMoneda5.Text <> "" Then TxtMoneda2.Text = CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda5.Text)

                    TextBox19.Focus()
                End If

            End If
        End If

        If Tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Filters by Principal.StringCadena. Enter goes to TextBox28 when RadioButton1 is checked or
    ''' the payment code is "001", and otherwise to the salesperson field TextBox15. '+' (43) loads
    ''' the client through CargarCliente only while TextBox4 is editable and is kept out of the
    ''' text.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                If RadioButton1.Checked = True Or TextBox16.Text = "001" Then
                    TextBox28.Focus()
                Else
                    TextBox15.Focus()
                End If
            End If
            If Tecla = 43 And TextBox4.ReadOnly = False Then
                CargarCliente()
                e.Handled = True
            End If
        End If

        ' '*' (42) opens the client search. This test runs after the filter, so it fires only when
        ' '*' is in Principal.StringCadena. On a pick, Tag gets the CODCLIENTE key, Text gets the
        ' NUMCLIENTE number and Label11 gets the trimmed surname and name. Tag is what
        ' InsertarConVentas receives, and Text is what the credit checks look up.
        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "CONVERT(VARCHAR (10), FECHAINGRESO,103)", "Fecha de Ingreso", "")
            ' A zero key leaves the client field as it was.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label11.Text = Principal.funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
            End If
            ' Clearing Tecla keeps the '*' out of the box.
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub


#End Region


End Class
End Namespace
