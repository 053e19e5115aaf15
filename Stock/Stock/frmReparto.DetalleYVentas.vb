' Reads the delivery details of a reparto into a sales table and a detail table, lets the user
' pick a detail line and enter the quantity delivered, and keeps each line's shortfall, state and
' date up to date. CargaDetalle fills the tables through AgregarVenta and AgregarDetalle. A click
' on either grid stores the row's first-column value in Linea_2, and CargarLinea2 and
' TxtMoneda1_Validated then use it as a 1-based index into dtDetalle. The caption of cmdGrabar
' picks the rule set: "&Grabar" for new entries and "&Grabar Mod." for modifications. Lines still
' short open GroupBox5 in place of GroupBox2, and Button2 or Button3 swaps them back, while the
' Validated handlers turn typed numbers for vehicle, driver, route and voucher type into codes
' kept in each box's Tag.
Imports MetroFramework
Imports stock.Funciones
Imports CrystalDecisions.CrystalReports.Engine
Imports stock.SentVentas
Imports stock.SentClientes
Imports stock.sentTipoVenta
Imports stock.SentEmpresa
Imports stock.SentProducto
Imports stock.SentPrecioVenta

Imports System.Data.SqlClient
Imports stock.sentTalle
Imports stock.sentColor
Imports stock.sentMantenimientoPrecio
Imports stock.sentEntregaMercaderia

Imports stock.Propiedades
Imports stock.sentReparto
Imports stock.sentInventario
Namespace stock
Partial Public Class frmReparto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the detail controls, then copies the dtDetalle row at Linea_2 into them; Linea_2 = 3
    ''' reads Rows(2). With GroupBox5 showing, only the partial-delivery fields are filled and
    ''' TxtMoneda5 gets focus; otherwise the labels and quantity boxes are filled and TxtMoneda1
    ''' gets focus. Any error, such as Linea_2 out of range, is swallowed and can leave the controls
    ''' partly filled.
    ''' </summary>
    Private Sub CargarLinea2()
        Limpiar_DgDetalle()
        Try
            TextBox12.Text = dtDetalle.Rows(Linea_2 - 1).Item("TipoComprobante")
            TextBox15.Text = dtDetalle.Rows(Linea_2 - 1).Item("NumVenta")
            TextBox16.Text = dtDetalle.Rows(Linea_2 - 1).Item("CodProducto")
            ' Shows the running delivered total for this line, already delivered plus the quantity
            ' now entered, so 4 delivered and 3 entered gives 7.
            TxtMoneda5.Text = dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") + dtDetalle.Rows(Linea_2 - 1).Item("cantidad")
            TextBox13.Text = dtDetalle.Rows(Linea_2 - 1).Item("Descripcion")
            If GroupBox5.Visible = True Then
                TxtMoneda5.Focus()
            Else
                Label11.Text = dtDetalle.Rows(Linea_2 - 1).Item("TipoComprobante")
                Label12.Text = dtDetalle.Rows(Linea_2 - 1).Item("NumVenta")
                Label13.Text = dtDetalle.Rows(Linea_2 - 1).Item("CodProducto")
                Label14.Text = dtDetalle.Rows(Linea_2 - 1).Item("desProducto")
                TxtMoneda1.Text = dtDetalle.Rows(Linea_2 - 1).Item("Cantidad")
                TxtMoneda1.TextoText(TxtMoneda1.Text)
                TxtMoneda7.Text = dtDetalle.Rows(Linea_2 - 1).Item("Vendidas")
                TxtMoneda7.TextoText(TxtMoneda7.Text)
                TxtMoneda8.Text = dtDetalle.Rows(Linea_2 - 1).Item("Entregadas")
                TxtMoneda8.TextoText(TxtMoneda8.Text)
                TxtMoneda4.Text = dtDetalle.Rows(Linea_2 - 1).Item("Faltante")
                TxtMoneda4.TextoText(TxtMoneda4.Text)
                Label22.Text = dtDetalle.Rows(Linea_2 - 1).Item("FechaEntrega")
                Label23.Text = dtDetalle.Rows(Linea_2 - 1).Item("Estado")
                TxtMoneda1.Focus()
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Any text IsDate cannot parse is cleared and focus returns here; a valid date moves on to the
    ''' vehicle box.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If IsDate(TextBox2.Text) = False Then
            Mensaje("Debes ingresar una fecha valida. Ej 16/11/1980")
            TextBox2.Text = ""
            TextBox2.Focus()
            Exit Sub
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Reacts only while cmdGrabar is enabled or in modification mode. The clicked row's
    ''' first-column value becomes Linea_2, so that column must hold the row's 1-based position in
    ''' dtDetalle; clicks outside a row throw and are ignored.
    ''' </summary>
    Private Sub DgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle.MouseUp

        If Me.cmdGrabar.Enabled = True Or cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Dim dg As System.Windows.Forms.DataGrid = sender
                Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

                Linea_2 = DgDetalle.Item(hti.Row, 0)

                DgDetalle.Select(hti.Row)
                CargarLinea2()
            Catch O As Exception
            Finally

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Lets through digits, slash, space, backspace, Enter and asterisk only; Enter moves to
    ''' TextBox7, and the asterisk passes the list but is then cancelled like any other rejected
    ''' key.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        Dim LetrasValidas = "/" & "0123456789" & vbBack & Chr(13) & " " & "*"
        If InStr(LetrasValidas, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox7.Focus()
            End If
            If tecla = 42 Then tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Closes the partial-delivery panel. The row whose TipoComprobante, NumVenta and CodProducto
    ''' equal the trimmed TextBox12, TextBox15 and TextBox16 gets today's date and the typed
    ''' description. The boxes are cleared and GroupBox2 is shown again even when TextBox12 was
    ''' empty and only the message appeared.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Fila As Integer
        Fila = dtDetalle.Rows.Count
        TxtMoneda5.Text = 0
        TxtMoneda5.TxtMonedaDecimales = 2
        If TextBox12.Text = "" Then
            Mensaje("Debes ingresar un Nº de Detalle")
        Else
            For n = 1 To Fila
                If dtDetalle.Rows(n - 1).Item("TipoComprobante") = TextBox12.Text.Trim And dtDetalle.Rows(n - 1).Item("NumVenta") = TextBox15.Text.Trim And dtDetalle.Rows(n - 1).Item("CodProducto") = TextBox16.Text.Trim Then
                    dtDetalle.Rows(n - 1).Item("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                    dtDetalle.Rows(n - 1).Item("Descripcion") = TextBox13.Text
                Else
                    ' Not binds to the Estado comparison alone, so the test reads: state other
                    ' than EI and Faltante equal to 0. Such rows are dated today and marked EC.
                    If Not dtDetalle.Rows(n - 1).Item("Estado") = "EI" And dtDetalle.Rows(n - 1).Item("Faltante") = 0 Then
                        dtDetalle.Rows(n - 1).Item("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                        dtDetalle.Rows(n - 1).Item("Estado") = "EC"
                    End If
                End If
            Next
        End If
        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox13.Text = ""
        TxtMoneda5.Text = ""
        GroupBox5.Visible = False
        GroupBox2.Visible = True
        TextBox12.Focus()

    End Sub

    ''' <summary>
    ''' Cancels the partial-delivery panel: clears the same boxes as Button2 and swaps back to
    ''' GroupBox2 without changing dtDetalle.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        TextBox12.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox13.Text = ""
        TxtMoneda5.Text = ""
        GroupBox5.Visible = False
        GroupBox2.Visible = True
        TextBox12.Focus()

    End Sub

    ''' <summary>
    ''' Accepts letters including ñ and accented vowels, digits, slash, ampersand, hash, at sign,
    ''' space and backspace. Enter steps through TextBox12, TextBox15 and TextBox16, the three keys
    ''' Button2 matches on, in that order.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim LetrasValidas = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & Chr(13) & " "
        If InStr(LetrasValidas, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox15.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same character set for the description; Enter goes straight to Button2 to confirm.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim LetrasValidas = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & Chr(13) & " "
        If InStr(LetrasValidas, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Button2.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys cycle through the panel: Up wraps round to the description box, Down follows the
    ''' Enter order.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                Button2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Same filter for the sale number; Enter moves on to the product code.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim LetrasValidas = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & Chr(13) & " "
        If InStr(LetrasValidas, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox16.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter from the product code goes to TxtMoneda5, the delivered total, not to the description.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim LetrasValidas = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & Chr(13) & " "
        If InStr(LetrasValidas, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TxtMoneda5.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox7_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.HandleCreated

    End Sub
    ''' <summary>
    ''' The quantity takes whole numbers only, since no decimal separator is listed; Enter moves to
    ''' cmdGrabar and the asterisk is cancelled.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim LetrasValidas = "0123456789" & vbBack & Chr(13) & " " & "*"
        If InStr(LetrasValidas, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                cmdGrabar.Focus()
            End If
            If tecla = 42 Then tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the typed quantity to the dtDetalle row at Linea_2, and only when both tables hold
    ''' rows.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If dtVentas.Rows.Count >= 1 And dtDetalle.Rows.Count >= 1 Then
            ' An empty box counts as 0, so Faltante becomes the whole amount still owed.
            If TxtMoneda1.Text = "" Then
                TxtMoneda1.Text = 0
            Else
                Dim precio As Decimal = CDec(TxtMoneda1.Text)
            End If
            ' Val reads the leading number, so -3 is refused with a message, but the text stays in
            ' the box.
            If Val(TxtMoneda1.Text) < 0 Then
                Mensaje("Cantidad Incorrecta..")
                Exit Sub
            End If
            ' In new-entry mode the quantity may not exceed sold minus already delivered. With 10
            ' sold and 4 delivered the cap is 6, and typing 8 shows the limit and puts 6 back in
            ' the box.
            If TxtMoneda1.Text > (dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - dtDetalle.Rows(Linea_2 - 1).Item("Entregadas")) And Me.cmdGrabar.Text = "&Grabar" Then
                Mensaje("La cantidad ingresada debe ser menor o igual a " & dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - dtDetalle.Rows(Linea_2 - 1).Item("Entregadas") & "")
                TxtMoneda1.Focus()
                TxtMoneda1.Text = dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - dtDetalle.Rows(Linea_2 - 1).Item("Entregadas")
                Exit Sub
            End If
            ' In modification mode the cap is the whole sold count, matching the shortfall formula
            ' below, which leaves out Entregadas; going over clears the box.
            If TxtMoneda1.Text > dtDetalle.Rows(Linea_2 - 1).Item("vendidas") And Me.cmdGrabar.Text = "&Grabar Mod." Then
                Mensaje("La cantidad ingresada debe ser menor a " & dtDetalle.Rows(Linea_2 - 1).Item("vendidas") & " ")
                TxtMoneda1.Focus()
                TxtMoneda1.Text = ""
                Exit Sub
            End If
            ' Faltante is what is still owed less the quantity typed, owed as capped above: sold 10,
            ' delivered 4 and 4 typed gives 2, also when the line is edited again.
            faltante = dtDetalle.Rows(Linea_2 - 1).Item("vendidas") - If(Me.cmdGrabar.Text = "&Grabar Mod.", 0, dtDetalle.Rows(Linea_2 - 1).Item("Entregadas")) - TxtMoneda1.Text
            ' Cantidad and Faltante are written only after every check passes, so each early Exit
            ' Sub leaves the row as it was.
            dtDetalle.Rows(Linea_2 - 1).Item("Cantidad") = TxtMoneda1.Text
            dtDetalle.Rows(Linea_2 - 1).Item("Faltante") = faltante
            Dim FilaD As Integer = dtDetalle.Rows.Count
            ' Every row is revisited, not only the edited one. A row with nothing missing and not
            ' yet fully delivered is dated and set to E.Compl.; a row still short is set to
            ' E.Incompl. only when its Cantidad is positive.
            For IR = 1 To FilaD
                If dtDetalle.Rows(IR - 1).Item("Faltante") = 0 Then
                    If dtDetalle.Rows(IR - 1).Item("Entregadas") < dtDetalle.Rows(IR - 1).Item("Vendidas") Then
                        dtDetalle.Rows(IR - 1).Item("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                        dtDetalle.Rows(IR - 1).Item("Estado") = "E.Compl." ' Cambiar estado del detalle
                    End If
                ElseIf dtDetalle.Rows(IR - 1).Item("Entregadas") < dtDetalle.Rows(IR - 1).Item("Vendidas") Then
                    If dtDetalle.Rows(IR - 1).Item("Cantidad") > 0 Then
                        dtDetalle.Rows(IR - 1).Item("FechaEntrega") = Format(Now, "dd/MM/yyyy")
                        dtDetalle.Rows(IR - 1).Item("Estado") = "E.Incompl." ' Cambiar estado del detalle
                    End If
                    ' Any short row opens GroupBox5 and loads TxtMoneda5 with its
                    ' delivered-plus-quantity total; with several short rows the last one's total
                    ' is what remains.
                    GroupBox5.Visible = True
                    GroupBox2.Visible = False
                    TxtMoneda5.Text = dtDetalle.Rows(IR - 1).Item("Entregadas") + dtDetalle.Rows(IR - 1).Item("Cantidad")
                    TextBox13.Focus()
                End If
            Next
        End If
    End Sub
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Rebuilds both datasets and their tables through maketables, then reads the detail rows of
    ''' the delivery in TextBox4 for company Principal.EmpCodigo. AgregarVenta runs each time
    ''' NUMVENTA differs from the previous row's and AgregarDetalle runs for every row. A sale
    ''' number that reappears after another one therefore adds a second sale row.
    ''' </summary>
    Public Sub CargaDetalle()
        Dim controla As String
        controla = ""
        dsVentas = New DataSet()
        dsDetalle = New DataSet()
        ' Val turns a non-numeric delivery number into 0.
        dr2 = sentReparto.Dsdetalle(Val(TextBox4.Text), Principal.EmpCodigo)
        maketables()
        Try
            Do While dr2.Read
                NUMVENTA = dr2("NUMVENTA")
                If NUMVENTA <> controla Then
                    TIPOCOMPROBANTE = dr2("NUMCOMPROBANTE")
                    CLIENTE = dr2("CLIENTE")
                    FECHAVENTA = dr2("FECHAVENTA")
                    AgregarVenta()
                End If
                controla = dr2("NUMVENTA")
                If NUMVENTA = dr2("NUMVENTA") Then
                    TIPOCOMPROBANTE = dr2("NUMCOMPROBANTE")
                    CODPRODUCTO = dr2("CODBARRA")
                    DESPRODUCTO = dr2("DESPRODUCTO")
                    ' Quantities pass through TxtMoneda1, TxtMoneda7 and TxtMoneda8 and their
                    ' TextoSQL before landing in the fields AgregarDetalle reads, so the boxes
                    ' keep the last row's values. TxtMoneda7 is reused: its FALTANTE value is
                    ' overwritten by VENDIDAS, while faltante takes the raw column.
                    TxtMoneda1.Text = dr2("CANTIDAD")
                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                    CANTIDAD = TxtMoneda1.Text
                    TxtMoneda7.Text = dr2("FALTANTE")
                    TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                    faltante = dr2("FALTANTE")
                    ESTADO = dr2("ESTADO")
                    FECHAREPARTO = dr2("FECHAREPARTO")
                    FECHAENTREGA = dr2("FECHAENTREGA")
                    TxtMoneda7.Text = dr2("VENDIDAS")
                    TxtMoneda7.TextoSQL(TxtMoneda7.Text)
                    CANTVENDIDA = TxtMoneda7.Text
                    TxtMoneda8.Text = dr2("ENTREGADOS")
                    TxtMoneda8.TextoSQL(TxtMoneda8.Text)
                    CANTENTREGADA = TxtMoneda8.Text
                    AgregarDetalle()
                End If
            Loop
        Finally
            ' The reader is closed even when a row throws, and the exception then leaves
            ' CargaDetalle.
            dr2.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Validar_Tabla turns the typed vehicle number into its code, with 0 meaning not found. The
    ''' code is kept in Tag, its description goes to Label8, and then AsignarChofer fills in the
    ''' driver.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        TextBox6.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox6.Text, Principal.EmpCodigo)
        If TextBox6.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox6.Text = ""
            TextBox6.Focus()
        Else
            Label8.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox6.Tag, Principal.EmpCodigo)
            'Chofer por defecto
            AsignarChofer()
        End If

    End Sub
    Private Sub TraerUltimoNumero()

    End Sub
    ''' <summary>
    ''' Enter moves to TextBox7. The asterisk opens the voucher-type lookup through buscar_tabla,
    ''' which leaves the chosen code in campo_clave_tablas, 0 when nothing was picked. The code goes
    ''' to Tag and its number to the text, and the asterisk itself is swallowed.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox7.Focus()
        End If

        If tecla = 42 Then
            'Buscar tipo de comprobante
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
            Else
                TextBox8.Tag = campo_clave_tablas
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Unlike the vehicle, driver and route boxes, an empty entry is accepted here; only non-empty
    ''' text that resolves to code 0 is refused.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        TextBox8.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text, Principal.EmpCodigo)
        If TextBox8.Tag = 0 And TextBox8.Text <> "" Then
            Mensaje("El tipo no existe..verifique!!!")
            TextBox8.Text = ""
            TextBox8.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses the same selection rule as the detail grid but loads through CargarLinea1; the row
    ''' value is stored in Linea_2, the same field the detail grid and TxtMoneda1_Validated use.
    ''' </summary>
    Private Sub DgVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgVentas.MouseUp
        If Me.cmdGrabar.Enabled = True Or cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Dim dg As System.Windows.Forms.DataGrid = sender
                Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

                Linea_2 = DgVentas.Item(hti.Row, 0)
                DgVentas.Select(hti.Row)
                CargarLinea1()
            Catch O As Exception
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Up returns to the route box and Down moves to TextBox7.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Resolves the driver number to its code in Tag, 0 meaning not found, and shows its
    ''' description in Label4.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox3.Text, Principal.EmpCodigo)
        If TextBox3.Tag = 0 Then
            Mensaje("Chofer inexistente..verifique!!!")
            TextBox3.Text = ""
            TextBox3.Focus()
        Else
            Label4.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, Principal.EmpCodigo)
        End If

    End Sub
    ''' <summary>
    ''' Resolves the route number to its code in Tag, 0 meaning not found, and shows its description
    ''' in Label6.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        TextBox5.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, Principal.EmpCodigo)
        If TextBox5.Tag = 0 Then
            Mensaje("Ruta inexistente..verifique!!!")
            TextBox5.Text = ""
            TextBox5.Focus()
        Else
            Label6.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, Principal.EmpCodigo)
        End If

    End Sub
End Class
End Namespace
