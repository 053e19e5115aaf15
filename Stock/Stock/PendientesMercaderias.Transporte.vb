' Manages the transport and delivery side of a pending-goods form. It deletes recorded deliveries
' after a confirmation, and checks a typed delivery quantity against the quantity sold before
' writing it into the current row of detEntrega. It also collects remission number, dates, vehicle
' and driver through keyboard-driven fields with lookups, and it prints. Calculos reads the row
' index Linea, the product code in TextBox9.Tag and the voucher number in TextBox1. Lookup fields
' keep the table code in Tag and the visible number in Text, and the Validated handlers rely on
' that split.
Option Compare Text
Imports System.Data.SqlClient
Imports Funcion.Pantalla
Imports Funcion
Namespace stock
Partial Public Class PendientesMercaderias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Working quantities written by Calculos; they keep the values of the last calculation between
    ''' calls.
    ''' </summary>
    Private cantEntregada As Decimal
    Private cantPendiente As Decimal
    Private cantEntrega As Decimal
    Private cantVendida As Decimal
    ''' <summary>
    ''' Calculos reads its text as the quantity already delivered before the current entry.
    ''' </summary>
    Private ReadOnly aux3 As TxtMoneda.TxtMoneda
    Private CantidadEntregada As Integer
    ''' <summary>
    ''' Holds the driver query result that AsignarChofer replaces on each call.
    ''' </summary>
    Private DsMover As DataSet

    ''' <summary>
    ''' Transport group that Button3 reveals.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button

    ''' <summary>
    ''' Deletes a single delivery identified by the number in TextBox28, after a confirmation.
    ''' </summary>
    Private Sub Borrar2_Click_1(sender As Object, e As EventArgs)
        Dim sresultado As String
        sresultado = ""
        ' A non-empty result only produces a warning; the deletion can still go ahead if the user
        ' confirms.
        sresultado = sentEntregaMercaderia.drOrdenPreparacion(CLng(TextBox1.Text))
        If sresultado <> "" Then
            MsgBox("Hay Ordenes de preparacion asociadas de este comprobante", MsgBoxStyle.OkOnly, "ATENCION")
        End If
        Dim frmMensaje As New frmMensaje
        frmMensaje.lblMensaje.Text = "Desea eliminar esta entrega, de este producto y en esta fecha"
        frmMensaje.ShowDialog()
        If frmMensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            ' Mode 3 together with the TextBox28 number targets one delivery; the success or
            ' failure message depends on the returned Boolean.
            If sentEntregaMercaderia.Eliminar(TextBox1.Text, CStr(TextBox25.Tag), 3, Principal.EmpCodigo, 0, Principal.UsuCodigo, CLng(TextBox28.Text), CStr(""), CStr("")) Then
                Mensaje("Registro eliminado correctamente")
                ' Reloads both detail grids and clears the entry fields, so the screen reflects
                ' the database after a deletion.
                Call CargarDetalle()
                Call CargarDetalleVenta()
                Call limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frmMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as Borrar2_Click_1, but it deletes every delivery of the product whose code is in
    ''' TextBox4.Tag.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs)
        Dim sresultado As String

        sresultado = ""
        sresultado = sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))
        If sresultado <> "" Then
            MsgBox("Hay Ordenes de preparacion asociadas de este comprobante", MsgBoxStyle.OkOnly, "ATENCION")
        End If
        Dim frmMensaje As New frmMensaje
        frmMensaje.lblMensaje.Text = "Desea eliminar todas las entregas de este producto"
        frmMensaje.ShowDialog()
        If frmMensaje.DialogResult = System.Windows.Forms.DialogResult.Yes Then
            ' Mode 2 with 0 in the delivery-number position, matching the prompt about all
            ' deliveries of the product.
            If sentEntregaMercaderia.Eliminar(Val(TextBox4.Tag), CStr(TextBox25.Tag), 2, Principal.EmpCodigo, 0, Principal.UsuCodigo, 0, CStr(""), CStr("")) Then
                Mensaje("Registro eliminado correctamente")
                Call CargarDetalle()
                Call CargarDetalleVenta()
                Call limpiarDetalleEnt()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        frmMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so Eliminar runs in either case.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Eliminar()
    End Sub

    ''' <summary>
    ''' Checking the box marks every row of detEntrega as having nothing pending; an empty table
    ''' leaves the loop without iterations.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        Dim i As Integer, cant As Integer
        If CheckBox1.Checked = True Then
            cant = detEntrega.Rows.Count
            For i = 1 To cant
                detEntrega.Rows(i - 1)("Pendientes") = 0
            Next
        Else
            ' Unchecking does not restore the zeroed pending values; it only moves the cursor to
            ' TxtMoneda4.
            TxtMoneda4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates the quantity typed in TxtMoneda2 against the quantity sold and, if it fits, adds
    ''' it to the detEntrega row at index Linea - 1.
    ''' </summary>
    Private Sub Calculos()
        dr = sentEntregaMercaderia.Producto_Ventas(Val(TextBox9.Tag), CLng(TextBox1.Text))
        ' An empty sold-quantity box is set to 0 and the whole calculation is skipped for this
        ' call.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        Else
            ' When the reader returns several rows, the last row's CANTIDADVENTA is the value
            ' kept.
            While dr.Read
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End While
            If TxtMoneda2.Text = "" Then TxtMoneda2.Text = 0
            cantVendida = CDec(TxtMoneda3.Text)
            cantEntregada = CDec(aux3.Text)
            cantEntrega = CDec(TxtMoneda2.Text)
            ' Example: sold 10, already delivered 4, new entry 3 gives pending 3.
            cantPendiente = cantVendida - (cantEntrega + cantEntregada)
            ' This holds only when pending is negative. With pending >= 0 the sum equals the sold
            ' quantity exactly. For sold 10, delivered 4, entry 8, pending is -2 and 4 + 2 + 8 =
            ' 14 > 10, so the entry is rejected.
            If cantVendida < (cantEntregada + Math.Abs(cantPendiente) + cantEntrega) Then
                Mensaje("No puede entregar mas de lo que vendio...Verifique!!!")
                TxtMoneda2.Text = 0
                TxtMoneda4.Text = 0
                TxtMoneda3.Text = 0
                TextBox8.Text = ""
                TextBox9.Text = ""
                TextBox10.Text = ""
                ' Puts the working values back to what the row already holds, so a rejected entry
                ' leaves no trace in the fields.
                cantPendiente = CDec(detEntrega.Rows(Linea - 1)("Pendientes"))
                cantEntrega = 0
                cantEntregada = CDec(detEntrega.Rows(Linea - 1)("CantidadEntregada"))
                TxtMoneda2.Focus()
            Else
                ' A zero entry passes the check but changes nothing in the row.
                If cantEntrega > 0 Then
                    detEntrega.Rows(Linea - 1)("CantidadEntregada") += cantEntrega
                    ' Pending uses the same total that the next line stores in TotalEntrega.
                    detEntrega.Rows(Linea - 1)("Pendientes") = cantVendida - (cantEntregada + cantEntrega)
                    detEntrega.Rows(Linea - 1)("TotalEntrega") = cantEntregada + cantEntrega
                End If
            End If
        End If
        ' Runs on both branches, so the reader opened at the start is always closed.
        dr.Close()
    End Sub

    ''' <summary>
    ''' Enter leads to the quantity box when pending goods are still expected, or straight to the
    ''' save button when everything is marked delivered.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TxtMoneda2.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter runs the calculation before focus leaves the quantity box.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Call Calculos()
            ' The marker is written before the focus moves, so it is already set when txtFocus
            ' receives focus.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Switches the screen to the transport group and hides the delete and detail controls.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        GroupBox3.Visible = True
        RadioButton1.Visible = False
        PictureBox3.Visible = False
        Panel2.Visible = False
        TextBox34.Text = ""
    End Sub

    '*** Para Interface de datos 
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        ' The arrow keys walk a fixed chain: TextBox4, TextBox6, TextBox29, TextBox30, TextBox31,
        ' TextBox32, TextBox33, then CheckBox1; the next handlers link the rest of it.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub TextBox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    Private Sub TextBox31_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox33.Focus()
        End Select
    End Sub

    Private Sub TextBox33_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                CheckBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Because of Option Compare Text, InStr here compares case-insensitively. Characters
        ' outside the allowed set become 0 and are swallowed by the check below.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox29.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits, backspace, Enter and space get through, so the remission number stays
        ' numeric.
        Dim StringCadena = "0123456789" + vbBack + vbCr + " "
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox30.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Inserts the slashes of a dd/mm/yyyy date: after "12" the next digit first appends "/",
        ' giving "12/0". The slash is always added at the end of the text.
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5) Then
            TextBox30.AppendText("/")
        End If
        If KeyAscii = 13 Then
            TextBox31.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5) Then
            TextBox31.AppendText("/")
        End If
        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox33.Focus()
        End If
        ' The lookup opens only if Principal.StringCadena allows the asterisk; otherwise the
        ' filter above has already turned it into 0.
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means nothing was picked, so the previous code and number are kept.
            If Campo_clave_tablas <> 0 Then
                TextBox32.Tag = Campo_clave_tablas
                TextBox32.Text = Campo_numero_tablas
            End If
            ' Clearing the key keeps the asterisk out of the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            CheckBox1.Focus()
        End If
        If KeyAscii = 42 Then

            ' Same lookup pattern as the vehicle field, against the drivers table.
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox33.Tag = Campo_clave_tablas
                TextBox33.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox30_Validated(sender As Object, e As EventArgs) Handles TextBox30.Validated
        ' The copy happens before the blank check, so clearing the remission date also clears the
        ' second date.
        TextBox31.Text = TextBox30.Text
        If RTrim(TextBox30.Text) = "" Then
            Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
        Else

        End If

    End Sub

    Private Sub TextBox31_Validated(sender As Object, e As EventArgs) Handles TextBox31.Validated
        If RTrim(TextBox31.Text) = "" Then
            ' A blank second date defaults to the remission date.
            TextBox31.Text = TextBox30.Text
        End If
    End Sub

    Private Sub TextBox32_Validated(sender As Object, e As EventArgs) Handles TextBox32.Validated
        ' The lookup converts the typed vehicle number into its internal code within the company;
        ' 0 means no match, and the field is cleared and refocused.
        TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, CStr(Principal.EmpCodigo), True)
        If TextBox32.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox32.Text = ""
            Label53.Text = ""
            TextBox32.Focus()
        Else
            Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox32.Tag, Principal.EmpCodigo, True)
        End If

    End Sub

    Private Sub TextBox33_Validated(sender As Object, e As EventArgs) Handles TextBox33.Validated
        ' Same check for drivers: the number is resolved to a code, and a result of 0 rejects the
        ' entry.
        TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox33.Text, CStr(Principal.EmpCodigo), True)
        If TextBox33.Tag = 0 Then
            Mensaje("Chofer inexistente..verifique!!!")
            TextBox33.Text = ""
            Label54.Text = ""
            TextBox33.Focus()
        Else
            Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox33.Tag, Principal.EmpCodigo, True)
        End If

    End Sub

    ''' <summary>
    ''' Copies the driver assigned to the vehicle in TextBox32.Tag into the driver fields. It binds
    ''' them to the first row of the query and then removes the bindings again.
    ''' </summary>
    Private Sub AsignarChofer()

        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentEntregaMercaderia.BuscaChofer(TextBox32.Tag, Principal.EmpCodigo)
        ' Adding each binding pushes the column value into the control at once.
        TextBox33.DataBindings.Add(New Binding("Tag", DsMover, "table.CODCHOFER"))
        TextBox33.DataBindings.Add(New Binding("Text", DsMover, "table.NUMCHOFER"))
        Label54.DataBindings.Add(New Binding("Text", DsMover, "table.DESCHOFER"))

        ' The values already pushed stay on the controls, so later moves in DsMover do not change
        ' them.
        TextBox33.DataBindings.Clear()
        Label54.DataBindings.Clear()
    End Sub

    Private Sub TextBox29_Validated(sender As Object, e As EventArgs) Handles TextBox29.Validated
        ' The duplicate check runs only while a save is possible and the field has a non-zero
        ' code.
        If cmdGrabar.Enabled Then
            If Not (TextBox29.Tag = 0) Then
                ' The filter string ends at "CODEMPRESA = ", and the company code is passed
                ' separately as the next argument. A non-numeric entry is checked as 0 through
                ' Val.
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = " & Val(TextBox29.Text) & " and CODSUCURSAL = " & Principal.SucCodigo & " and CODEMPRESA = ", Principal.EmpCodigo) = True Then
                    Mensaje("El número de Remisión generado ya existe")
                    TextBox29.Focus()
                    Exit Sub
                Else
                    TextBox30.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The modify button runs the reprint report.
    ''' </summary>
    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Call Informe_REIMPRESION()
    End Sub

    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        ' Printing needs a loaded voucher number; otherwise the cursor goes to the search button.
        If TextBox1.Text <> "" Then
            Call Imprimir()
        Else
            cmdBuscar.Focus()
        End If
    End Sub


End Class
End Namespace
