' Handles the detail grid of the purchase form. agregarDetalle checks the product, quantity and
' cost inputs, then MakeDataSet computes the amounts and writes them into detCompra, which is
' bound to dgDetalle and styled by MakeDataStyle. CargarLinea loads row Linea back into the inputs
' and sets EstadoDetalle to 2, so the next save overwrites that row instead of appending one. The
' text of txtFocus works as a command that txtFocus_GotFocus reads when focus arrives. Nuevo
' resets the header and detail for a new document, and Modificar refuses to edit a purchase that
' already has payments.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class AutoFactura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rounds Iva to candecimales, passes the values through TxtMonedaTemp into the text boxes,
    ''' then writes one detCompra row and refreshes the totals through MakeTotales.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim cantidad As Decimal
        Dim costo As Decimal
        Dim Iva As Decimal
        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim ivaporcentaje As Decimal
        Dim preciocosto As Decimal

        ' These are implicit conversions from String, so empty or non-numeric text raises an
        ' exception; agregarDetalle replaces empty text with 0 before calling.
        cantidad = TxtMoneda3.Text
        costo = TxtMoneda4.Text
        ivaporcentaje = TxtMoneda17.Text

        preciocosto = CType(TxtMoneda4.Text, Decimal)
        ' The line is exempt when the VAT rate (TxtMoneda17) is zero. Otherwise it is taxed: quantity 3, cost
        ' 1000 and 10% give Gravada 3000 and Iva 300, rounded to candecimales.
        If ivaporcentaje = 0 Then
            Exenta = cantidad * costo
            Gravada = 0
            Iva = 0
        Else
            Exenta = 0
            Gravada = cantidad * costo
            Iva = CType(cantidad * costo * ivaporcentaje, Decimal) / 100
            Iva = Math.Round(Iva, candecimales)
        End If

        ' UltimoCosto is converted only when the two tags differ. It is rounded to 5 places when
        ' the DECIMALES value for the TextBox10.Tag currency is 1, and to whole units otherwise.
        ' For example, cost 10 with TxtMoneda1 at 7000 and TxtMoneda15 at 1 gives 70000.
        If TextBox10.Tag <> TextBox6.Tag Then
            Dim D As String
            D = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo)
            ' If the typed cost still equals ultimoC rounded, the unrounded ultimoC is used, so
            ' precision hidden by the display is kept.
            If preciocosto <> Math.Round(ultimoC, candecimales) Then
                preciocosto = CType(TxtMoneda4.Text * TxtMoneda1.Text / TxtMoneda15.Text, Decimal)
            Else
                preciocosto = ultimoC * TxtMoneda1.Text / TxtMoneda15.Text
            End If
            If CType(D, Double) = 1 Then
                preciocosto = Math.Round(preciocosto, 5)
            Else
                preciocosto = Math.Round(preciocosto, 0)
            End If
        End If

        ' Nuevo replaces myDataSet with an empty DataSet, so the table is attached on the first
        ' save; the check keeps it from being added twice.
        If myDataSet.Tables.Contains("detCompra") = False Then
            myDataSet.Tables.Add(detCompra)
        End If

        'grabar
        TxtMonedaTemp.TextoSQL(cantidad)
        ' Each value passes through TxtMonedaTemp.TextoSQL, and the formatted text it produces is
        ' what the row stores.
        TxtMoneda3.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoSQL(costo)
        TxtMoneda4.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoSQL(Exenta)
        TxtMoneda5.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoSQL(Gravada)
        TxtMoneda6.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoSQL(ivaporcentaje)
        TxtMoneda17.Text = TxtMonedaTemp.Text

        ' Iva gets no text box of its own, so TxtMonedaTemp.Text is read directly for the Iva
        ' column below and must not be reused before then.
        TxtMonedaTemp.TextoSQL(Iva)

        ' Linea is a 1-based row number set before CargarLinea. Resetting Linea and EstadoDetalle
        ' makes the following save append a new row.
        If EstadoDetalle = 2 Then
            detCompra.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detCompra.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detCompra.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detCompra.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detCompra.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detCompra.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detCompra.Rows(Linea - 1)("Iva") = TxtMonedaTemp.Text
            detCompra.Rows(Linea - 1)("Eliminado") = 0
            detCompra.Rows(Linea - 1)("PorIva") = TxtMoneda17.Text
            detCompra.Rows(Linea - 1)("UltimoCosto") = preciocosto
            ' Looks up the product code in PRODUCTOS by the barcode typed in TextBox9.
            detCompra.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", _
                                                "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detCompra.Rows(Linea - 1)("OrdenFabricacion") = ""
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim R As DataRow
            Dim NroLin As Integer
            ' Lin is the row count plus one, so the newly added row is last and sits at index
            ' NroLin - 1; lines are numbered 1, 2, 3 in entry order.
            NroLin = detCompra.Rows.Count() + 1
            R = detCompra.NewRow()
            R("Lin") = NroLin
            detCompra.Rows.Add(R)
            detCompra.Rows(NroLin - 1)("Codigo") = TextBox9.Text
            detCompra.Rows(NroLin - 1)("Descripcion") = TextBox10.Text
            detCompra.Rows(NroLin - 1)("Cantidad") = TxtMoneda3.Text
            detCompra.Rows(NroLin - 1)("Costo") = TxtMoneda4.Text
            detCompra.Rows(NroLin - 1)("Exenta") = TxtMoneda5.Text
            detCompra.Rows(NroLin - 1)("Gravada") = TxtMoneda6.Text
            detCompra.Rows(NroLin - 1)("Iva") = TxtMonedaTemp.Text
            detCompra.Rows(NroLin - 1)("Eliminado") = 0
            detCompra.Rows(NroLin - 1)("PorIva") = TxtMoneda17.Text
            detCompra.Rows(NroLin - 1)("UltimoCosto") = preciocosto
            detCompra.Rows(NroLin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", _
                                                "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detCompra.Rows(NroLin - 1)("OrdenFabricacion") = ""

        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Only Lin, Codigo, Descripcion, Cantidad, Costo, Exenta and Gravada are shown; Iva, PorIva,
    ''' UltimoCosto and CodProducto stay in the table but are hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tsDetalle As New DataGridTableStyle()

        tsDetalle.MappingName = "detCompra"
        tsDetalle.AlternatingBackColor = System.Drawing.Color.LightGray


        Dim csNumLin As New DataGridTextBoxColumn()
        With csNumLin
            .MappingName = "Lin"
            .HeaderText = "Lin"
            .Width = 20
            tsDetalle.GridColumnStyles.Add(csNumLin)
        End With

        Dim csCodigo As New DataGridTextBoxColumn()
        With csCodigo
            .MappingName = "Codigo"
            .HeaderText = "Codigo"
            .Width = 90
            tsDetalle.GridColumnStyles.Add(csCodigo)
        End With

        Dim csDescripcion As New DataGridTextBoxColumn()
        With csDescripcion
            .MappingName = "Descripcion"
            .HeaderText = "Descripción"
            .Width = 220
            tsDetalle.GridColumnStyles.Add(csDescripcion)
        End With

        Dim csCantidad As New DataGridTextBoxColumn()
        With csCantidad
            .MappingName = "Cantidad"
            .HeaderText = "Cantidad"
            .Width = 90
            tsDetalle.GridColumnStyles.Add(csCantidad)
        End With

        Dim csCosto As New DataGridTextBoxColumn()
        With csCosto
            .MappingName = "Costo"
            .HeaderText = "Costo"
            .Width = 90
            tsDetalle.GridColumnStyles.Add(csCosto)
        End With
        Dim csExenta As New DataGridTextBoxColumn()
        With csExenta
            .MappingName = "Exenta"
            .HeaderText = "Exenta"
            .Width = 90
            tsDetalle.GridColumnStyles.Add(csExenta)
        End With
        Dim csGravada As New DataGridTextBoxColumn()
        With csGravada
            .MappingName = "Gravada"
            .HeaderText = "Gravada"
            .Width = 90
            tsDetalle.GridColumnStyles.Add(csGravada)
        End With
        tsDetalle.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' agregarDetalle calls this method on every save, so clearing first leaves only one style
        ' mapped to detCompra.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsDetalle)
    End Sub

    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Fills the inputs from row Linea - 1, so Linea must already hold a valid 1-based row number.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detCompra.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detCompra.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.Text = detCompra.Rows(Linea - 1)("Cantidad")
        TxtMoneda4.Text = detCompra.Rows(Linea - 1)("Costo")
        TxtMoneda5.Text = detCompra.Rows(Linea - 1)("Exenta")
        TxtMoneda6.Text = detCompra.Rows(Linea - 1)("Gravada")

        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub

    ''' <summary>
    ''' Checks run in order (product, quantity, cost), and each failure shows a message, moves focus
    ''' to the field and stops before anything is saved.
    ''' </summary>
    Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Empty text becomes 0 so the Double conversions below do not fail and the zero checks
        ' then ask for the value.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CType(TxtMoneda3.Text, Double) = 0 Then
            Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
            Exit Sub
        End If


        If CType(TxtMoneda4.Text, Double) = 0 Then
            Mensaje("Ingrese el Costo")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If CType(TxtMoneda3.Text, Double) = 0 And CType(TxtMoneda4.Text, Double) = 0 Then
            Mensaje("Debe cargar valores numéricos en una columna")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        MakeDataSet()
        MakeDataStyle()

        ' The grid is rebound after each save because Nuevo bound it before detCompra belonged to
        ' the DataSet.
        dgDetalle.DataSource = myDataSet.tables("detCompra")
    End Sub


    ''' <summary>
    ''' Keeps the characters of text that appear in ValidChars, in their original order; for
    ''' example, "12a3" with "0123456789" gives "123". When nothing matches, result was never
    ''' assigned and Nothing is returned.
    ''' </summary>
    Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim cont As Integer
        Dim result As String
        Dim length As Integer
        length = Len(text)
        For cont = 1 To length
            If InStr(ValidChars, Mid(text, cont, 1)) Then
                result = result + Mid(text, cont, 1)
            End If
        Next
        Return result
    End Function


    Private Sub Nuevo2_Click(sender As Object, e As EventArgs)
        ' The work is done in txtFocus_GotFocus, which reads this text as a command.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' For "linea", the text is switched first, so after agregarDetalle the second check also
    ''' matches in the same call: the line is saved and the inputs are cleared for the next one.
    ''' "nolimpiar" only moves focus and keeps the inputs.
    ''' </summary>
    Private Sub txtFocus_GotFocus(sender As Object, e As EventArgs) Handles txtFocus.GotFocus

        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            txtFocus.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Places Linea1 to Linea6 around the control a as a frame, shown or hidden by Mostrar; a is
    ''' late-bound and must expose Location, Width and Height.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()

        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar

        Linea6.Visible = Mostrar


        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)

        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)


    End Sub


    Private Sub Nuevo()
        TextBox8.Text = sentFuncion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox8.Tag = SucCodigo
        Label30.Text = SucDescripcion
        If TextBox5.Text = "" Then
            TextBox5.Text = funFecha()
        End If


        limpiarDetalle()
        ' The timer lives only in this local variable; once started at the end of Nuevo, it calls
        ' TimerTick every 100 ms.
        Dim T As New Timer
        T.Interval = 100
        AddHandler T.Tick, AddressOf TimerTick

        MakeTable()
        MakeDataStyle()

        ' The new DataSet holds no tables, so the DataSource set on the next line is Nothing until
        ' the first agregarDetalle attaches detCompra.
        myDataSet = New DataSet("detCompra")

        dgDetalle.DataSource = myDataSet.tables("detCompra")

        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        End If

        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""

        DeshabilitarBotones()

        cmdGrabar.Text = "&Grabar"

        TextBox3.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "COMPRAS = 1 AND ELECTRONICO = 1 AND CODCOMPROBANTESET = " & FacturacionElectronica.AutoFacturaDE.getDatosTabla.codComprobanteSet & " --", 0, EmpCodigo)
        ' Calls the validation handler directly, with no sender, so the number just looked up is
        ' processed as if the user had left the field.
        TextBox3_Validated(Nothing, Nothing)

        ' When ao is True, TextBox4 is locked and RadioButton1 is preselected.
        If ao = True Then
            TextBox4.ReadOnly = True
            RadioButton1.Checked = True
        End If

        decimalmoneda()

        T.Start()
    End Sub

    Private Sub Modificar()
        If TextBox1.Text.Length > 0 Then
            Dim cod As Long
            cod = CType(TextBox1.Text, Long)
            ' Any row in FACTURAPAGOAFECTADA for this purchase code makes Maximo return a positive
            ' number, which blocks editing.
            If sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & cod & " ") > 0 Then
                Mensaje("Esta compra no se puede modificar porque ya tiene pagos aplicados")
                Exit Sub
            End If
            Dim f As New frmMensaje
            f.lblMensaje.Text = "Desea modificar el Comprobante"
            f.ShowDialog()
            If f.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                DeshabilitarBotones()
                cmdGrabar.Text = "&GrabarMod."
            End If
            ' The dialog is disposed only after its DialogResult has been read.
            f.Dispose()
        End If

    End Sub
End Class
End Namespace
