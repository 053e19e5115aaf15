Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports Reportes

Namespace Stock
Partial Public Class Boda
    Inherits System.Windows.Forms.Form

    Private Sub Imprimir()
        If MsgBox("¿Desea Imprimir el Comprobante?", vbQuestion + vbYesNo, "Boda") = vbYes Then

            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbCritical + vbOKCancel, "Impresión de Comprobante") = vbOK Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim doc = New PrintDocument()
                    doc.PrinterSettings.PrinterName = nomImpresora
                    If Not doc.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    doc.Dispose()
                Else
                    Exit Do
                End If
            Loop

            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                CheckBox5.Checked = True
                Dim valor As Byte
                If CheckBox5.Checked Then valor = 1 Else valor = 0

                If CheckBox4.Checked Then
                    reporte = New impBodaConCliente
                    reporte.SetDataSource(informe.ImpBoda(TextBox1.Text, canDecimales, valor))
                    reporte.PrintOptions.PrinterName = nomImpresora
                Else
                    reporte = New impBodaSinCliente()
                    reporte.SetDataSource(informe.ImpBoda(TextBox1.Text, canDecimales, valor))
                    reporte.PrintOptions.PrinterName = nomImpresora
                End If
                If predeterminado = 0 Then
                    Dim x As PageMargins = New CrystalDecisions.Shared.PageMargins(l, t, r, b)
                    reporte.PrintOptions.ApplyPageMargins(x)
                End If

                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub

    Private Sub Imprimir(ByVal codigoboda As String, ByVal comprobantex As String)
        If MsgBox("¿Desea Imprimir el Comprobante?", vbQuestion + vbYesNo, "Boda") = vbYes Then
            Dim codigoCompra As String
            Dim comprobante As String
            If codigoboda = "" Or codigoboda = "0" Then
                codigoCompra = TextBox1.Text
            Else
                codigoCompra = codigoboda
            End If
            If comprobantex = "" Or comprobantex = "0" Then
                comprobante = TextBox3.Tag
            Else
                comprobante = comprobantex
            End If
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbCritical + vbOKCancel, "Impresión de Comprobante") = vbOK Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & comprobante & " AND IP", IpMaquina, EmpCodigo)
                    Dim doc = New PrintDocument()
                    doc.PrinterSettings.PrinterName = nomImpresora
                    If Not doc.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    doc.Dispose()
                Else
                    Exit Do
                End If
            Loop

            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                CheckBox5.Checked = True
                Dim valor As Byte
                If CheckBox5.Checked Then valor = 1 Else valor = 0

                If CheckBox4.Checked Then
                    reporte = New impBodaConCliente
                    reporte.SetDataSource(informe.ImpBoda(codigoCompra, canDecimales, valor))
                    reporte.PrintOptions.PrinterName = nomImpresora
                Else
                    reporte = New impBodaSinCliente()
                    reporte.SetDataSource(informe.ImpBoda(codigoCompra, canDecimales, valor))
                    reporte.PrintOptions.PrinterName = nomImpresora
                End If
                If predeterminado = 0 Then
                    Dim x As PageMargins = New CrystalDecisions.Shared.PageMargins(l, t, r, b)
                    reporte.PrintOptions.ApplyPageMargins(x)
                End If

                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub

    Private Sub Imprimir(ByVal impresora As String, ByVal codigo As String, ByVal x As String)
        If MsgBox("¿Desea Imprimir el Comprobante?", vbQuestion + vbYesNo, "Boda") = vbYes Then
            Dim codigoCompra As String
            If codigo = "" Or codigo = "0" Then
                codigoCompra = TextBox1.Text
            Else
                codigoCompra = codigo
            End If

            If impresora = "" Then
                Do While nomImpresora = ""
                    Mensaje("No ha seleccionado una impresora", WinPopup1)
                    If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", vbCritical + vbOKCancel, "Impresión de Comprobante") = vbOK Then
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Dim doc = New PrintDocument()
                        doc.PrinterSettings.PrinterName = nomImpresora
                        If Not doc.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        doc.Dispose()
                    Else
                        Exit Do
                    End If
                Loop
            Else
                nomImpresora = impresora.Trim
            End If


            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)

                CheckBox5.Checked = True
                Dim valor As Byte
                If CheckBox5.Checked Then valor = 1 Else valor = 0

                If CheckBox4.Checked Then
                    reporte = New impBodaConCliente
                    reporte.SetDataSource(informe.ImpBoda(codigoCompra, canDecimales, valor))
                    reporte.PrintOptions.PrinterName = nomImpresora
                Else
                    reporte = New impBodaSinCliente()
                    reporte.SetDataSource(informe.ImpBoda(codigoCompra, canDecimales, valor))
                    reporte.PrintOptions.PrinterName = nomImpresora
                End If
                If predeterminado = 0 Then
                    Dim xx As PageMargins = New CrystalDecisions.Shared.PageMargins(l, t, r, b)
                    reporte.PrintOptions.ApplyPageMargins(xx)
                End If

                reporte.PrintToPrinter(1, False, 0, 0)
            End If
        End If
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub CodigoBarra()

        Dim cod = TextBox9.Text
        Dim xa As String = cod.Substring(2, 5).TrimStart("0"c)
        Dim xb As String = cod.Substring(7, 2)
        Dim xc As String = cod.Substring(9, 3) + "0"
        Dim Precio As Decimal = CDec(xb & "," & xc)
        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "ISNUMERIC(CODIGOBARRA) = 1 AND CAST(CODIGOBARRA AS NUMERIC)", xa, EmpCodigo)
        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        TxtMoneda3.TextoSQL(Precio)
        TxtMoneda3_Validated(Nothing, Nothing)
        If TxtMoneda3.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        If MODIFICAPRECIO = 0 Then
            If Not IsNumeric(TxtMoneda4.Text) Then
                Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
            Else
                If CDec(TxtMoneda4.Text) <= 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If

        Else
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.Focus()
            Else
                If CDec(TxtMoneda4.Text) <= 0 Then
                    TxtMoneda4.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 43 Then
                Dim ClienteRapido As ClienteRapido
                Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1)
                ClienteRapido = New ClienteRapido
                ClienteRapido.codSucursal = TextBox17.Tag
                ClienteRapido.win = WinPopup1
                If ClienteRapido.ShowDialog = Windows.Forms.DialogResult.OK Then
                    TextBox8.Text = ClienteRapido.TextBox1.Text
                    Label21.Text = ClienteRapido.TextBox3.Text & " " & ClienteRapido.TextBox2.Text
                Else
                    TextBox8.Tag = 0
                    TextBox8.Text = ""
                    Label21.Text = ""
                End If
                ClienteRapido.Dispose()
                Me.Enabled = True
                TextBox8.Focus()
                TextBox8_Validated(sender, e)
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox8.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox8.Text = MdBuscador.Campo_numero_tablas
                    Label21.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label21, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            If Not TextBox8.Text = "" Then
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox8.Text.Trim, EmpCodigo)
                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox8.Text.Trim, EmpCodigo)
                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox8.Text.Trim, EmpCodigo))
                If diasVencimiento = 0 Then diasVencimiento = 30
                PrimerVencimiento()
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox8.Text.Trim, EmpCodigo))
                TextBox5.Text = funcion.Descripcion_Tabla("TELEFONO", "CLIENTES", "NUMCLIENTE", TextBox8.Text, EmpCodigo)
                TextBox13.Text = funcion.Descripcion_Tabla("DIRECCION", "CLIENTES", "NUMCLIENTE", TextBox8.Text, EmpCodigo)
            Else
                Mensaje("Ingrese Codigo del Novio", Nothing)
                TextBox8.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox19.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox19.Text = MdBuscador.Campo_numero_tablas
                    TextBox20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles CheckBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then
            TextBox19.Enabled = True
        Else
            TextBox19.Enabled = False
            TextBox19.Tag = 0
            TextBox19.Text = ""
            TextBox20.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda5_Validated(sender As Object, e As EventArgs) Handles TxtMoneda5.Validated
        If TextBox19.Enabled = False Then
            TextBox19.Tag = 0
            TextBox19.Text = ""
            TextBox20.Text = ""
        End If
    End Sub

    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje, WinPopup1) : e.Handled = True
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, WinPopup1)
        If Not IsDate(Fecha2.FechaCadena) Then Fecha2.Focus()
    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub btnimprimirdirecto_Click(sender As Object, e As EventArgs) Handles btnimprimirdirecto.Click
        paneleleccionimpresora.Visible = False
        Imprimir(codigopresupuesto.Text, lblcomprobante.Text)
        codigopresupuesto.Text = ""
    End Sub

End Class
End Namespace
