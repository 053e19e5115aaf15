Namespace Stock
''' <summary>
''' What the point-of-sale screens (VentasPunto's copies VentasPuntoCopia and VentasPuntoCambio, whose
''' boxes bear VentasPunto's names) do alike and their files lack: the sale and its line emptied as
''' VentasPunto empties them, their buttons' two states and their lines' table.
''' </summary>
Partial Module Pantallas

    ''' <summary>
    ''' The sale on screen emptied, as VentasPunto's limpiar does it: its bindings, header, totals and
    ''' payment boxes, the rates and counters at 0, the grids, Contado and the first rates chosen, the
    ''' panels hidden; a name that a screen lacks is passed over.
    ''' </summary>
    Public Sub VaciarVentaPunto(ByVal pantalla As Form)
        SinEnlaces(pantalla, False)
        Textos(pantalla, "", "TextBox1", "txtCliente", "TextBox3", "TextBox4", "TextBox5", "TextBox6", "TextBox7", "TextBox9", "TextBox10", "TextBox12", "TextBox17",
               "TextBox18", "TextBox19", "TextBox20", "TextBox22", "TextBox24", "TextBox25", "TextBox26", "TextBox27", "TextBox28", "TextBox29", "TextBox30", "TextBox31",
               "TextBox32", "TextBox33", "TextBox35", "TextBox36", "txtKmRecorridos", "Label19", "Label20", "Label21", "Label29", "Label31", "Label45", "Label48",
               "Label51", "Label55", "Label56", "Label64", "Label65", "Label70", "Label72", "Label75", "Label76", "cmdGrabar")
        For Each i As Integer In {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 26, 28, 29, 30, 32, 33}
            Textos(pantalla, "", "TxtMoneda" & i)
        Next
        For Each i As Integer In {19, 20, 21, 22, 23, 25, 27, 31}
            Textos(pantalla, "0", "TxtMoneda" & i)
        Next
        Textos(pantalla, "0", "TextBox8", "TextBox13", "Label37")
        Textos(pantalla, "1", "TextBox11")
        Textos(pantalla, "EFE", "TextBox23")
        For Each codigo As String In {"TextBox21", "TextBox34"}
            Textos(pantalla, "", codigo)
            For Each c As Control In pantalla.Controls.Find(codigo, True)
                c.Tag = 0
            Next
        Next
        SinDatos(pantalla, "dgDetalle", "DgCuotas")
        For Each nombre As String In {"RadioButton1", "RadioButton5", "RadioButton6", "RadioButton7", "rbCotizacion1Venta", "rbCotizacion2Venta"}
            For Each opcion As RadioButton In pantalla.Controls.Find(nombre, True).OfType(Of RadioButton)
                opcion.Checked = nombre = "RadioButton1" OrElse nombre.StartsWith("rb")
            Next
        Next
        CType(pantalla.Controls.Find("NumericUpDown1", True)(0), NumericUpDown).Value = 0
        CType(pantalla.Controls.Find("NumericUpDown2", True)(0), NumericUpDown).Value = 1
        For Each nombre As String In {"GroupBox2", "GroupBox4", "GroupBox7", "TextBox6", "cmdCobro"}
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                c.Enabled = True
            Next
        Next
        For Each nombre As String In {"Panel1", "Panel3", "Panel4", "lblDatoComprobanteDE"}
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                c.Visible = False
                If nombre = "Panel4" Then c.SendToBack()
            Next
        Next
        pantalla.Controls.Find("TextBox17", True)(0).Focus()
    End Sub

    ''' <summary>The line being entered on a point-of-sale screen: its product and amounts, its icons back in their first state.</summary>
    Public Sub VaciarLineaVentaPunto(ByVal pantalla As Form)
        For Each icono As String In {"Nuevo", "Copiar", "Zoom", "Volcar"}
            pantalla.Controls.Find(icono & "1", True)(0).BringToFront()
            pantalla.Controls.Find(icono & "2", True)(0).SendToBack()
        Next
        Textos(pantalla, "", "TextBox9", "TextBox10", "TxtMoneda3", "TxtMoneda4", "TxtMoneda5", "TxtMoneda6")
        pantalla.Controls.Find("TextBox9", True)(0).Tag = 0
        For Each nombre As String In {"TxtMoneda29", "TxtMoneda32"}
            For Each importe As TextBoxBase In pantalla.Controls.Find(nombre, True).OfType(Of TextBoxBase)
                importe.Text = "0"
                importe.ReadOnly = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' A point-of-sale screen's buttons (Botones), with its void, mail, print, exchange ticket and
    ''' resend buttons as the others; the payment stays open in both states, and its accept and
    ''' delete are closed while browsing.
    ''' </summary>
    Public Sub BotonesVentaPunto(ByVal pantalla As Form, ByVal navegar As Boolean)
        Botones(pantalla, navegar)
        For Each nombre As String In {"cmdAnular", "cmdEnviarMail", "cmdImprimir", "cmdImprimirTicketCambio", "btnReenviarWebService", "cmdCobro", "cmdAceptaFormaCobro", "cmdEliminaFormaCobro"}
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                If nombre = "cmdCobro" Then
                    c.Enabled = True
                ElseIf nombre.Contains("FormaCobro") Then
                    If navegar Then c.Enabled = False
                Else
                    c.Enabled = navegar
                End If
            Next
        Next
    End Sub

    ''' <summary>The sale's lines of a point-of-sale screen (detVentasPunto), as SentVentasPunto.VentasPunto.Insertar reads them.</summary>
    Public Function LineasVentaPunto() As DataTable
        Dim lineas As New DataTable("detVentasPunto")
        lineas.Columns.Add("Lin", GetType(Long))
        For Each columna As String In {"Codigo", "Descripcion", "Cantidad", "Precioventabruto", "Precioventaneto", "Precioventalista", "Exenta", "Gravada"}
            lineas.Columns.Add(columna, GetType(String))
        Next
        lineas.Columns.Add("Eliminado", GetType(Short))
        lineas.Columns.Add("CodProducto", GetType(Long))
        For Each columna As String In {"Iva", "PorIva", "PorDesc", "Costopromedio", "UltimoCosto", "DescuentoLinea", "Descuento"}
            lineas.Columns.Add(columna, GetType(String))
        Next
        lineas.Columns.Add("CodMoneda", GetType(Long))
        lineas.Columns.Add("Porcencomi", GetType(String))
        Return lineas
    End Function

    ''' <summary>The form's controls of those names (those it has) show texto.</summary>
    Private Sub Textos(ByVal pantalla As Form, ByVal texto As String, ByVal ParamArray nombres() As String)
        For Each nombre As String In nombres
            For Each c As Control In pantalla.Controls.Find(nombre, True)
                c.Text = texto
            Next
        Next
    End Sub

End Module
End Namespace
