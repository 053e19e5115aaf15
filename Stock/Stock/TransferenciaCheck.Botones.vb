' Loads a stock transfer for checking and shows it on this form. The header controls are bound to
' dsMovertransferencia, which is fetched by transfer code, and then the sale, client and delivery
' descriptions are filled in by lookups. AsignarDataBinds and AsignarDataBindsBuscar both clear
' the bindings and rebuild them against that shared DataSet, so a control added to one usually
' belongs in the other. CargarDetalle reads the detail rows one at a time into the detail controls
' and pushes each into myDataSet before binding the grid. The button handlers delegate to
' navigation, save, search and line removal, and the hover handlers swap pairs of image controls.
' Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every binding is cleared before any is added, because adding a second binding to the same
    ''' property of a control throws in WinForms, and this method runs again on each navigation.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label20.DataBindings.Clear()
        lblUsuario.DataBindings.Clear()

        TextBox12.DataBindings.Clear()
        TextBox32.DataBindings.Clear()
        TextBox39.DataBindings.Clear()
        TextBox40.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
        Label53.DataBindings.Clear()

        CheckBox1.DataBindings.Clear()

        ' TextBox1 is the only control bound to the caller's DataSet. An empty text (no current
        ' row) skips the whole reload and leaves the other controls unbound with their previous
        ' text.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.CODTRANSFERENCIA"))
        If TextBox1.Text.Length > 0 Then
            ' The previous DataSet is replaced by the one for this transfer code. Val strips
            ' surrounding text, so "  125 " loads transfer 125.
            dsMovertransferencia.Dispose()
            dsMovertransferencia.Clear()
            dsMovertransferencia = senttransferencia.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSAL"))
            TextBox2.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODSUCURSAL"))
            Label1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSAL"))

            TextBox3.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMTIPOCOMPRO"))
            TextBox3.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCOMPROBANTE"))
            Label20.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCOMPROBANTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMtransferencia"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHAtransferencia"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.SUCURSALDESTINO"))
            TextBox7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSALDES"))
            Label6.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSALDES"))

            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION1"))

            TxtMoneda2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION2"))

            TextBox8.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODORDENTRANSFER"))
            TextBox8.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMORDEN"))
            lblUsuario.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODUSUARIO"))
            lblUsuario.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESUSUARIO"))
            ' The bound user name is read right after binding and prefixed. The binding stays
            ' attached to Text.
            lblUsuario.Text = "Usuario: " & lblUsuario.Text.Trim.ToUpper

            ' Unbinding the currency fields leaves their loaded values as plain text, so the
            ' TextoSQL formatting below is not tied to the COTIZACION columns. TxtMoneda12 gets no
            ' binding here, so only its current text is formatted.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda12.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda12.TextoSQL(TxtMoneda12.Text)


            TextBox12.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHATERMINO"))
            TextBox39.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NROFACTFLETE"))
            TextBox40.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.KMSRECORRIDOS"))
            TextBox41.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.PRECIOFLETE"))
            TextBox42.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.IVAFLETE"))

            TextBox32.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
            TextBox32.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
            Label53.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))

            ' Each freight field is converted to Decimal and back through one scratch TxtMoneda to
            ' normalise its display. An empty or non-numeric text makes the implicit
            ' string-to-Decimal conversion throw InvalidCastException. Unlike the TxtMoneda
            ' fields, these controls stay bound.
            Dim deci As Decimal
            Dim txtmoneda_get1 As New TxtMoneda.TxtMoneda
            deci = TextBox40.Text
            txtmoneda_get1.Text = deci
            txtmoneda_get1.TextoSQL(txtmoneda_get1.Text)
            TextBox40.Text = txtmoneda_get1.Text

            Dim deci_2 As Decimal
            deci_2 = TextBox41.Text
            txtmoneda_get1.Text = deci_2
            txtmoneda_get1.TextoSQL(txtmoneda_get1.Text)
            TextBox41.Text = txtmoneda_get1.Text

            Dim deci_3 As Decimal
            deci_3 = TextBox42.Text
            txtmoneda_get1.Text = deci_3
            txtmoneda_get1.TextoSQL(txtmoneda_get1.Text)
            TextBox42.Text = txtmoneda_get1.Text

            ' A nonzero order code in the Tag means the transfer came from an order. The client is
            ' then reached through three lookups (order to sale, sale to client, client to
            ' "APELLIDO, NOMBRE"). A Tag of Nothing compares as 0 and takes the else branch.
            If TextBox8.Tag <> 0 Then
                Dim codventa As Long
                Dim codcliente As Long
                codventa = Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, EmpCodigo, True)
                codcliente = Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codventa, EmpCodigo, True)
                Label14.Text = Descripcion_Tabla("(RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", codcliente, EmpCodigo, True)
            Else
                ' With no order, the displayed order number and the client label are blanked.
                TextBox8.Text = ""
                Label14.Text = ""
            End If

            ' The driver columns are bound a second time here, so TextBox11/Label16 and
            ' TextBox32/Label53 show the same driver.
            TextBox11.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
            TextBox11.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
            Label16.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))


            ' A result above 0 means a delivery sale references this transfer. The same query runs
            ' once to test and again to get the sale code, whose sale number is then shown.
            ' CLng(Val(...)) keeps the condition numeric.
            If Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " --", "", "", True) > 0 Then
                Dim cod As Long
                cod = Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " --", "", "", True)
                Label19.Text = "Venta Nº: " & Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", cod.ToString.Trim, EmpCodigo, True)
            Else
                Label19.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the header for a transfer code chosen by search instead of reading it from a bound
    ''' TextBox1. TextBox1 is cleared and never rebound, so its text stays as before, and the
    ''' delivery-sale lookup at the end still uses that text, not parametro_busqueda. CheckBox1's
    ''' bindings are not touched here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label6.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label20.DataBindings.Clear()
        lblUsuario.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox32.DataBindings.Clear()
        TextBox39.DataBindings.Clear()
        TextBox40.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
        Label53.DataBindings.Clear()
        ' There is no emptiness check before this reload, so a search always replaces
        ' dsMovertransferencia.
        dsMovertransferencia.Dispose()
        dsMovertransferencia.Clear()
        dsMovertransferencia = senttransferencia.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        TextBox2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODSUCURSAL"))
        Label1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMtransferencia"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHAtransferencia"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODMONEDA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.SUCURSALDESTINO"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMSUCURSALDES"))
        Label6.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESSUCURSALDES"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION1"))

        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.COTIZACION2"))
        lblUsuario.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODUSUARIO"))
        lblUsuario.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESUSUARIO"))
        ' The same "Usuario: " prefix is applied as in AsignarDataBinds, just after binding the
        ' name.
        lblUsuario.Text = "Usuario: " & lblUsuario.Text.Trim.ToUpper

        TextBox8.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODORDENTRANSFER"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMORDEN"))


        TextBox12.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.FECHATERMINO"))
        TextBox39.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NROFACTFLETE"))
        TextBox40.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.KMSRECORRIDOS"))
        TextBox41.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.PRECIOFLETE"))
        TextBox42.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.IVAFLETE"))

        ' This uses the same Decimal round trip as in AsignarDataBinds. A blank KMSRECORRIDOS,
        ' PRECIOFLETE or IVAFLETE text throws on conversion.
        Dim deci As Decimal
        Dim txtmoneda_get As New TxtMoneda.TxtMoneda
        deci = TextBox40.Text
        txtmoneda_get.Text = deci
        txtmoneda_get.TextoSQL(txtmoneda_get.Text)
        TextBox40.Text = txtmoneda_get.Text

        Dim deci_2 As Decimal
        deci_2 = TextBox41.Text
        txtmoneda_get.Text = deci_2
        txtmoneda_get.TextoSQL(txtmoneda_get.Text)
        TextBox41.Text = txtmoneda_get.Text

        Dim deci_3 As Decimal
        deci_3 = TextBox42.Text
        txtmoneda_get.Text = deci_3
        txtmoneda_get.TextoSQL(txtmoneda_get.Text)
        TextBox42.Text = txtmoneda_get.Text

        TextBox32.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
        TextBox32.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
        Label53.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))

        ' A nonzero order code chains the order to its sale and to the client name. Otherwise the
        ' order number and client label are blanked.
        If TextBox8.Tag <> 0 Then
            Dim codventa As Long
            Dim codcliente As Long
            codventa = Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, EmpCodigo, True)
            codcliente = Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codventa, EmpCodigo, True)
            Label14.Text = Descripcion_Tabla("(RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", codcliente, EmpCodigo, True)
        Else
            TextBox8.Text = ""
            Label14.Text = ""
        End If

        TextBox11.DataBindings.Add(New Binding("Tag", dsMovertransferencia, "Table.CODCHOFER"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.NUMCHOFER"))
        Label16.DataBindings.Add(New Binding("Text", dsMovertransferencia, "Table.DESCHOFER"))

        ' Here the currency fields are unbound after the order lookup, rather than before it as in
        ' AsignarDataBinds. The formatted values come from what the bindings had loaded.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' The key comes from TextBox1.Text, so the label reflects whatever transfer TextBox1 last
        ' held.
        If Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " --", "", "", True) > 0 Then
            Dim cod As Long
            cod = Validar_Tabla("CODVENTA", "VENTASENTREGA", "CODTRANSFERENCIA = " & CLng(Val(TextBox1.Text.Trim)) & " --", "", "", True)
            Label19.Text = "Venta Nº: "
            Label19.Text = Label19.Text & Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", cod.ToString.Trim, EmpCodigo, True)
        Else
            Label19.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from scratch for the transfer code in TextBox1, so it must run after the
    ''' header has set that text. Each reader row is staged in the detail controls, completed and
    ''' pushed into myDataSet, then the controls are cleared for the next row.
    ''' </summary>
    Public Sub CargarDetalle()
        myDataSet = New DataSet
        MakeTable()
        limpiarDetalle()

        ' The reader stays open through the loop and is closed in Finally.
        dr = senttransferencia.drDetalleCheck(TextBox1.Text)

        Try
            While dr.Read()
                TextBox9.Text = dr("codigobarra")
                TextBox10.Text = dr("desproducto")
                TxtMoneda3.Text = dr("cantidadtranferencia")
                TxtMoneda4.Text = dr("costoultimo")

                ' The line total is quantity times last cost on the base values, e.g. 4 units at
                ' 2.50 gives 10.
                TxtMoneda6.Text = TxtMoneda4.TxtMonedaBase * TxtMoneda3.TxtMonedaBase

                ' A nonzero checking-user code marks the line as checked. For example, code 7
                ' gives intCheck 1, then True, and the box is ticked. Code 0 leaves it unticked.
                If dr("codusuariocheck") <> 0 Then
                    intCheck = 1
                Else
                    intCheck = 0
                End If

                check = CBool(intCheck)

                If check = False Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If
                TextBox10.Tag = dr("codmoneda")

                ' Each row starts with the last cost in TxtMoneda18 and zeros in TxtMoneda19–21
                ' before the currency conversion runs.
                TxtMoneda18.Text = dr("costoultimo")
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0

                TxtMoneda30.Text = dr("costopromedio")


                TextBox13.Text = dr("desusuariocheck")

                ' The quantity, cost and total fields are unbound and formatted the same way as
                ' the header currency fields.
                TxtMoneda3.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                ' The order matters. The rate conversion runs on the staged values, MakeDataSet
                ' takes the filled controls, and only then does limpiarDetalle clear them.
                ' Clearing first would push a blank line.
                Call CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            End While
        Finally
            ' The reader is closed and the grid bound even if a row throws, though the exception
            ' still propagates after Finally.
            dr.Close()

            MakeDataStyle()

            dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        End Try
        ' A second detail reader is opened for the same code and closed at once, without reading
        ' any rows.
        senttransferencia.drDetalle(TextBox1.Text).Close()

    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it runs only if attached with AddHandler. The same is true of
    ''' the Cancelar and Eliminar handlers.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The four navigation buttons each delegate to a routine of the same name.
    ''' </summary>
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Volcar2_Click1 also handles Volcar2.Click with the same body, so each click sets this text
    ''' and focuses txtFocus twice.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' The enlarged search image starts the product search and rebinds the barcode field.
    ''' </summary>
    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        buscar()
    End Sub

    Private Sub Copiar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Copiar2.Click

    End Sub

    Private Sub EliminarDetalle()
        If Linea = 0 Then
            Exit Sub
        End If

        Dim mensaje As New frmMensaje
        mensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
        mensaje.ShowDialog()
        If mensaje.DialogResult = DialogResult.Yes Then
            Dim i As Integer
            Dim dsLocalDetalle As New DataSet

            i = Linea - 1
            dettransferencia.Rows(i).Delete()

            For i = 0 To dettransferencia.Rows.Count - 1
                dettransferencia.Rows(i).Item("Lin") = i + 1
            Next i

            MakeDataStyle()

            dgDetalle.DataSource = myDataSet.tables("dettransferencia")
            limpiarDetalle()
            EstadoDetalle = 0
            MakeTotales()
        End If
        ' The message form is disposed whatever the answer was.
        mensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Each pair of image controls swaps on hover: moving over the "1" image shows the "2" image,
    ''' and leaving the "2" image restores the "1" image. Clicks are handled on the "2" images.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True

    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Focus entering a detail field calls MoverLinea with True, and focus leaving it (the
    ''' LostFocus handlers below) calls it with False. This covers TextBox9, TextBox10 and
    ''' TxtMoneda3, 4 and 6.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub

    ''' <summary>
    ''' A new line is requested by writing a command text into txtFocus and focusing it, the same
    ''' way Volcar2 requests "linea".
    ''' </summary>
    Private Sub Nuevo2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' The search parameters go into shared fields before the dialog opens. Campo_clave_tablas is
    ''' reset to "0" first, so a cancelled search leaves "0" rather than the previous key. On OK it
    ''' holds the selected CodBuscar.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim buscarcodigo As New BuscarCodigo
        Dim fnc As New Funcion.Funcion
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        buscarcodigo.Text = nombre_tabla
        buscarcodigo.ShowDialog()
        If buscarcodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultados As parametros
            resultados = buscarcodigo.ResultadoBusqueda
            Campo_clave_tablas = resultados.CodBuscar

        End If
        buscarcodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Rebinds the barcode field to the product found by buscar_producto. dsLocal is disposed and
    ''' cleared immediately and then replaced by the lookup result.
    ''' </summary>
    Sub buscar()
        Dim dsLocal As New DataSet
        buscar_producto()


        TextBox9.DataBindings.Clear()


        dsLocal.Dispose()
        dsLocal.Clear()

        ' The product key is whatever Campo_clave_tablas holds after buscar_producto returns.
        dsLocal = DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", dsLocal, "Table.NUMCODIGO"))

    End Sub


End Class
End Namespace
