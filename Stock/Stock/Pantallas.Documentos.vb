Namespace Stock
''' <summary>
''' What the document screens (the returns, the debit notes) do alike and some of their copies lack:
''' clearing the bindings and the boxes, and their buttons' two states.
''' </summary>
Partial Module Pantallas

    ''' <summary>
    ''' Clears the data bindings of the form's boxes: the amount boxes (TxtMoneda) when monedas is
    ''' True, the other controls when it is False, as LimpiarDatabindsMoneda and LimpiarDatabinds do
    ''' before a record is bound again.
    ''' </summary>
    Public Sub SinEnlaces(ByVal contenedor As Control, ByVal monedas As Boolean)
        For Each c As Control In contenedor.Controls
            If (TypeOf c Is TxtMoneda.TxtMoneda) = monedas Then c.DataBindings.Clear()
            SinEnlaces(c, monedas)
        Next
    End Sub

    ''' <summary>Empties the boxes given: no text, and 0 as the code in the Tag.</summary>
    Public Sub Vaciar(ByVal ParamArray cajas() As Control)
        For Each c As Control In cajas
            c.Text = ""
            c.Tag = 0
        Next
    End Sub

    ''' <summary>
    ''' The buttons of a document screen: browsing (navegar) enables new, change, delete, search and
    ''' the moves and disables save and cancel; editing does the opposite and shows the line's
    ''' icons (Nuevo, Volcar, Zoom, Copiar, Borrar) that the screen has.
    ''' </summary>
    Public Sub Botones(ByVal formulario As Form, ByVal navegar As Boolean)
        For Each nombre As String In {"cmdNuevo", "cmdModificar", "cmdEliminar", "cmdBuscar", "cmdPrimero", "cmdAnterior", "cmdSiguiente", "cmdUltimo",
                                      "cmdGrabar", "cmdCancelar", "Nuevo1", "Nuevo2", "Volcar1", "Volcar2", "Zoom1", "Zoom2", "Copiar1", "Copiar2", "Borrar1", "Borrar2"}
            For Each c As Control In formulario.Controls.Find(nombre, True)
                If TypeOf c Is PictureBox Then
                    c.Visible = Not navegar
                Else
                    c.Enabled = navegar Xor (nombre = "cmdGrabar" OrElse nombre = "cmdCancelar")
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The checks of a save, as triples (failed, message, box): the first that failed shows its
    ''' message and takes the focus to its box; True when one failed.
    ''' </summary>
    Public Function Falta(ByVal ParamArray comprobaciones() As Object) As Boolean
        For i As Integer = 0 To comprobaciones.Length - 3 Step 3
            If CBool(comprobaciones(i)) Then
                Mensaje(CStr(comprobaciones(i + 1)))
                CType(comprobaciones(i + 2), Control).Focus()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The company's default VAT (the first by priority): its code in caja, its rate and its
    ''' coefficient in the amount boxes; a message when the company has none.
    ''' </summary>
    Public Sub IvaPredeterminado(ByVal caja As Control, ByVal porcentaje As TxtMoneda.TxtMoneda, ByVal coeficiente As TxtMoneda.TxtMoneda)
        Dim iva As DataTable = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD").Tables("Table")
        If iva.Rows.Count = 0 Then
            Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            Exit Sub
        End If
        caja.Text = iva.Rows(0)("CODIVA").ToString
        Dim tasa As DataTable = New SentIva.Iva().DsRecorrerDescripcion(CLng(iva.Rows(0)("CODIVA")), EmpCodigo)
        porcentaje.Text = tasa.Rows(0)("PORCENTAJEIVA").ToString
        coeficiente.Text = tasa.Rows(0)("COHEFICIENTE").ToString
    End Sub

    ''' <summary>
    ''' The debit note screens (Debitos, DebitosMod, Debitos2, Debitos_FacturacionElectronica: one
    ''' screen under four names, whose boxes share their names but the customer's and the voucher's)
    ''' emptied by name: the note's header and totals, or the line being entered (linea); a name that
    ''' a screen lacks is passed over. The header loses its bindings first, as AsignarDataBindsBuscar
    ''' binds it again.
    ''' </summary>
    Public Sub VaciarNota(ByVal pantalla As Form, ByVal linea As Boolean)
        Dim nombres() As String = If(linea,
            {"TextBox9", "TextBox10", "TxtMoneda3", "TxtMoneda4", "TxtMoneda5", "TxtMoneda6", "TxtMoneda18", "TxtMoneda19", "TxtMoneda20", "TxtMoneda21",
             "TxtMoneda28", "TxtMoneda29", "TxtMoneda30", "TxtMoneda31"},
            {"TextBox1", "TextBox2", "TextBox3", "TextBox4", "TextBox5", "TextBox6", "TextBox7", "TextBox18", "TextBox20", "TextBox21", "TextBox23", "TextBox24", "TextBox29",
             "TextBox45", "txtCliente", "txtTipoComprobante", "txtTimbrado", "txtRuc", "txtNumSucursal", "TxtWhatsapp", "txtbcocliente", "Label19", "Label20",
             "Label21", "Label29", "Label36", "Label39", "Label41", "Label43", "Label47", "lblDescripSuc", "lblPedido", "TxtMoneda1", "TxtMoneda2", "TxtMoneda7",
             "TxtMoneda8", "TxtMoneda9", "TxtMoneda10", "TxtMoneda11", "TxtMoneda12", "TxtMoneda27"})
        If Not linea Then
            SinEnlaces(pantalla, False)
            SinEnlaces(pantalla, True)
        End If
        For Each nombre As String In nombres
            Vaciar(pantalla.Controls.Find(nombre, True))
        Next
    End Sub

    ''' <summary>The captions that the designer leaves as their own names (the labels that show a record's descriptions) start empty.</summary>
    Public Sub SinRotulos(ByVal contenedor As Control)
        For Each c As Control In contenedor.Controls
            If TypeOf c Is Label AndAlso c.Text = c.Name Then c.Text = ""
            SinRotulos(c)
        Next
    End Sub

End Module
End Namespace
