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

End Module
End Namespace
