' Handles part of a credit note form: a product search limited to the lines of the linked sale,
' entry and checking of the salesperson code, a dialog showing the electronic document data, and
' resending the note to the shopping API. The lookups return their results through shared fields
' (Campo_clave_tablas, Campo_numero_tablas, Campo_descripcion_tablas), which the handlers read
' right after each search call. Salesperson checks run only while the form is in save mode.
Imports Funcion
Imports FacturacionElectronica
Imports APIShopping.APIShopping
Namespace stock
Partial Public Class NotaCredito
    Inherits System.Windows.Forms.Form

    Private Sub BuscarProductos()
        Dim txtCantidad As String

        txtCantidad = TxtMoneda1.Text
        ' Turns a formatted amount such as "1.234,5" into "1234.5" by removing thousands dots and
        ' then turning the decimal comma into a dot.
        txtCantidad = txtCantidad.Replace(".", "")
        txtCantidad = txtCantidad.Replace(",", ".")

        ' Only the exact text "0" becomes "1".
        If txtCantidad = "0" Then
            txtCantidad = "1"
        End If

        ' The search covers only active products of the current company that appear in the detail
        ' of the sale whose code is stored in TextBox7.Tag.
        Buscar_Tabla_Ultimo("PRODUCTOS P JOIN VENTASDETALLE VD ON P.CODPRODUCTO = VD.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "VD.CODVENTA = " & TextBox7.Tag & " AND P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
        ' A key of zero exits and leaves TextBox9 and TextBox10 as they were.
        If CDbl(Campo_clave_tablas) = 0 Then Exit Sub

        TextBox9.Text = Campo_numero_tablas
        TextBox10.Text = Campo_descripcion_tablas

    End Sub

    ''' <summary>
    ''' Enter (13) moves to TextBox8. "*" (42) opens the salesperson search and then binds the
    ''' chosen salesperson's NUMCODIGO to the text box.
    ''' </summary>
    Private Sub TextBox13_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))

        If Keyascii = 13 Then TextBox8.Focus()
        If Keyascii = 42 Then
            Dim Fila As DataSet = New DataSet

            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            ' Old bindings must be removed first, because WinForms throws if a second binding is
            ' added to the same Text property.
            TextBox13.DataBindings.Clear()
            Fila.Dispose()
            Fila.Clear()
            Fila = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Val(Campo_clave_tablas), EmpCodigo)
            TextBox13.DataBindings.Add(New Binding("Text", Fila, "Table.NUMCODIGO"))
            TextBox13.Text = TextBox13.Text.Trim
            ' Marks the key as handled so the "*" is not typed into the box.
            e.Handled = True

        End If

        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox8.Focus()

        End Select
    End Sub

    Private Sub TextBox13_Validated(sender As Object, e As System.EventArgs) Handles TextBox13.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        ' Checks only while the save button reads "&Grabar".
        If cmdGrabar.Text <> "&Grabar" Then Exit Sub

        TextBox13.Text = TextBox13.Text.ToUpper
        Label29.Text = ""
        ' Tag gets the salesperson's CODVENDEDOR, or 0 when no salesperson has the typed number.
        ' On 0 a message is shown and focus returns to the box.
        TextBox13.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        If TextBox13.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox13.Focus()
        Else
            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
        End If
    End Sub


    Private Sub lblDatoComprobanteDE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked

        Dim datosComprobante = New DatosComprobanteDE(Val(TextBox1.Text.Trim), DevolucionDE.getDatosTabla(), UsuCodigo, EmpCodigo, NumSistemas)
        datosComprobante.ShowDialog()
        ' A form opened with ShowDialog is not disposed when it closes, so it is disposed here.
        datosComprobante.Dispose()

    End Sub

    Private Sub TxtMoneda4_MarginChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.MarginChanged

    End Sub

    Private Async Sub btnReenviarWebService_Click(sender As Object, e As EventArgs) Handles btnReenviarWebService.Click
        ' Resends only when the stored ESTADOSET reads APROBADO, in any letter case. The API call
        ' is made only when baseUrl is not empty, and it sends the note number with type "NCR".
        If sentFuncion.Descripcion_Tabla("ESTADOSET", "devolucionde", "coddevolucion = " & Val(Me.TextBox1.Text.Trim) & " -------", TextBox1.Text, EmpCodigo).ToUpper = "APROBADO" Then

            Dim documentoDE As IDocumentoElectronico = New DevolucionDE(EmpCodigo)
            If baseUrl <> "" Then
                Await sentAPIShopping.EnviarAPIShopping(TextBox1.Text.Trim(), "NCR")
            End If
        Else
            Mensaje("El comprobante aún no esta con un estado APROBADO, intente reenviarlo una vez que esté aprobado")
        End If

    End Sub
End Class
End Namespace
