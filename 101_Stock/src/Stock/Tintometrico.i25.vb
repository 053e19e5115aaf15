Namespace Stock
''' <summary>
''' What the tinting order screen calls and no file holds, written from its callers: the buttons of
''' browse and edit mode, the clearing of the order, its header and its line, the list of orders that
''' the navigation walks, the lines' table (the columns its grid style shows and those that
''' SentTintometrico.Insertar reads) with a line added, changed or loaded back into its boxes.
''' </summary>
Partial Public Class Tintometrico

    ''' <summary>The screen's start (events.txt: Me.Load): the lines' table, the list of orders and an empty order in browse mode.</summary>
    Private Sub Tintometrico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MakeTable()
        dtDescripcion = New DataTable
        CargarDatos = True
        VerificarDatos()
        Limpiar()
        HabilitarBotones()
    End Sub

    ''' <summary>Browse mode: the record commands on, Grabar and Cancelar off.</summary>
    Public Sub HabilitarBotones()
        EstadoBotones(True)
    End Sub

    ''' <summary>Edit mode: only Grabar and Cancelar.</summary>
    Public Sub DeshabilitarBotones()
        EstadoBotones(False)
    End Sub

    Private Sub EstadoBotones(ByVal navegando As Boolean)
        For Each boton As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdReporte, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            boton.Enabled = navegando
        Next
        cmdGrabar.Enabled = Not navegando
        cmdCancelar.Enabled = Not navegando
    End Sub

    ''' <summary>An empty order: its header, its line, its customer and preparer, and no lines.</summary>
    Public Sub Limpiar()
        LimpiarDatabinds()
        Limpiar_cabecera()
        Limpiar_detalle()
        For Each caja As Control In {TextBox2, TextBox4, TextBox6, TextBox100, Label11, Label14}
            caja.Text = ""
        Next
        TextBox4.Tag = 0
        TextBox6.Tag = 0
        TextBox100.Tag = 0
        TxtMoneda2.Text = ""
        detVentas.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
    End Sub

    ''' <summary>The colour's boxes: its code, remark, price and quantity, and its base, brand and size.</summary>
    Private Sub Limpiar_cabecera()
        TextBox1.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda5.Text = ""
        For Each opcion As RadioButton In {rbBase1, rbBase2, rbBase3, rbBase4, rbBase5, rbBase6, rbBase7, rbMarca8, rbMarca9, rbMarca10, rbMarca11, rbMarca12, rbMedida13, rbMedida14, rbMedida15}
            opcion.Checked = False
        Next
    End Sub

    ''' <summary>The boxes of the line being added or changed.</summary>
    Private Sub Limpiar_detalle()
        For Each caja As TextBox In {TextBox7, TextBox8, TextBox10, TextBox11, TextBox12}
            caja.Text = ""
            caja.Tag = 0
        Next
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        EstadoDetalle = 0
    End Sub

    ''' <summary>A new price for the colour: its price and quantity boxes empty.</summary>
    Private Sub LimpiarDetPrecio()
        TxtMoneda1.Text = ""
        TxtMoneda5.Text = ""
    End Sub

    ''' <summary>The company's orders (dtCodigo), read again when CargarDatos asks it.</summary>
    Public Sub VerificarDatos()
        If CargarDatos OrElse dtCodigo Is Nothing Then
            dtCodigo = SentTintometrico.DsRecorrerCodigo(EmpCodigo)
            If dtDescripcion Is Nothing Then dtDescripcion = New DataTable
            CargarDatos = False
        End If
    End Sub

    ''' <summary>The lines' table: what the grid shows and the codes of base, brand and size that the order saves.</summary>
    Private Sub MakeTable()
        If detVentas.Columns.Count > 0 Then Exit Sub
        detVentas.Columns.Add("Lin", GetType(Long))
        For Each nombre As String In {"Codigo", "Observacion", "Cantidad", "Base", "Medida", "Marca", "Monto", "Gravada"}
            detVentas.Columns.Add(nombre, GetType(String))
        Next
        For Each nombre As String In {"CodBase", "CodMedida", "CodMarca"}
            detVentas.Columns.Add(nombre, GetType(Integer))
        Next
    End Sub

    ''' <summary>
    ''' The line in the line's boxes goes into the table: a new row (estado 0, or when no line is
    ''' being changed) or the row of the line being changed (Linea).
    ''' </summary>
    Private Sub MakeDataSet(ByVal estado As Integer)
        MakeTable()
        If myDataSet.Tables.Contains("detVentas") = False Then myDataSet.Tables.Add(detVentas)
        Dim fila As DataRow
        If estado = 0 OrElse EstadoDetalle = 0 OrElse Linea < 1 OrElse Linea > detVentas.Rows.Count Then
            fila = detVentas.NewRow
            fila("Lin") = detVentas.Rows.Count + 1
            detVentas.Rows.Add(fila)
        Else
            fila = detVentas.Rows(Linea - 1)
        End If
        fila("Codigo") = TextBox7.Text.Trim
        fila("Observacion") = TextBox8.Text.Trim
        fila("Cantidad") = TxtMoneda4.Text
        fila("Base") = TextBox10.Text
        fila("Medida") = TextBox11.Text
        fila("Marca") = TextBox12.Text
        fila("Monto") = TxtMoneda3.Text
        fila("Gravada") = TxtMoneda6.Text
        fila("CodBase") = Val(TextBox10.Tag)
        fila("CodMedida") = Val(TextBox11.Tag)
        fila("CodMarca") = Val(TextBox12.Tag)
    End Sub

    Private Sub MakeDataStyle()
        DGStyle()
    End Sub

    ''' <summary>The next line: its boxes empty and the colour's code to type.</summary>
    Private Sub agregarNuevoDetalle()
        Limpiar_detalle()
        txtFocus.Text = "linea"
        TextBox1.Focus()
    End Sub

    ''' <summary>The line clicked (Linea) back in the line's boxes, to be changed.</summary>
    Private Sub CargarLinea()
        If Linea < 1 OrElse Linea > detVentas.Rows.Count Then Exit Sub
        Dim fila As DataRow = detVentas.Rows(Linea - 1)
        TextBox7.Text = fila("Codigo").ToString
        TextBox8.Text = fila("Observacion").ToString
        TxtMoneda4.Text = fila("Cantidad").ToString
        TextBox10.Text = fila("Base").ToString
        TextBox11.Text = fila("Medida").ToString
        TextBox12.Text = fila("Marca").ToString
        TxtMoneda3.Text = fila("Monto").ToString
        TxtMoneda6.Text = fila("Gravada").ToString
        If detVentas.Columns.Contains("CodBase") Then
            TextBox10.Tag = fila("CodBase")
            TextBox11.Tag = fila("CodMedida")
            TextBox12.Tag = fila("CodMarca")
        End If
        EstadoDetalle = 1
    End Sub

End Class
End Namespace
