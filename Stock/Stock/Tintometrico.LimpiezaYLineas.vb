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
        Botones(navegando, cmdGrabar, cmdCancelar, cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdReporte, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo)
    End Sub

    ''' <summary>The two states of the tinting screens' buttons: the record commands on while browsing, Grabar and Cancelar while editing.</summary>
    Friend Shared Sub Botones(ByVal navegando As Boolean, ByVal grabar As Button, ByVal cancelar As Button, ByVal ParamArray comandos() As Button)
        For Each boton As Button In comandos
            boton.Enabled = navegando
        Next
        grabar.Enabled = Not navegando
        cancelar.Enabled = Not navegando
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
        If detVentas.Columns.Count = 0 Then ColumnasLinea(detVentas)
    End Sub

    ''' <summary>The lines' table of the tinting screens: what the grid shows (DGStyle) and the codes of base, brand and size that the order saves.</summary>
    Friend Shared Sub ColumnasLinea(ByVal tabla As DataTable)
        tabla.Columns.Add("Lin", GetType(Long))
        For Each nombre As String In {"Codigo", "Observacion", "Cantidad", "Base", "Medida", "Marca", "Monto", "Gravada"}
            tabla.Columns.Add(nombre, GetType(String))
        Next
        For Each nombre As String In {"CodBase", "CodMedida", "CodMarca"}
            tabla.Columns.Add(nombre, GetType(Integer))
        Next
    End Sub

    ''' <summary>
    ''' The line in the line's boxes goes into the table: the row of the line being changed (Linea,
    ''' loaded by CargarLinea), else a new row. Every caller hands estado 0.
    ''' </summary>
    Private Sub MakeDataSet(ByVal estado As Integer)
        MakeTable()
        If myDataSet.Tables.Contains("detVentas") = False Then myDataSet.Tables.Add(detVentas)
        LineaAFila(Me, FilaDeLinea(detVentas, EstadoDetalle = 0, Linea))
    End Sub

    Private Sub MakeDataStyle()
        DGStyle(dgDetalle)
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
        FilaALinea(Me, fila)
        EstadoDetalle = 1
    End Sub

    ''' <summary>The line's boxes of the tinting screens (by name) and the column of the lines' table that each holds; the codes of base, size and brand are the Tags of their boxes.</summary>
    Private Shared ReadOnly CajasLinea As String(,) = {{"Codigo", "TextBox7"}, {"Observacion", "TextBox8"}, {"Cantidad", "TxtMoneda4"}, {"Base", "TextBox10"},
                                                       {"Medida", "TextBox11"}, {"Marca", "TextBox12"}, {"Monto", "TxtMoneda3"}, {"Gravada", "TxtMoneda6"},
                                                       {"CodBase", "TextBox10"}, {"CodMedida", "TextBox11"}, {"CodMarca", "TextBox12"}}

    ''' <summary>The line in the screen's line boxes into the row.</summary>
    Friend Shared Sub LineaAFila(ByVal pantalla As Control, ByVal fila As DataRow)
        For i As Integer = 0 To CajasLinea.GetUpperBound(0)
            Dim caja As Control = pantalla.Controls.Find(CajasLinea(i, 1), True)(0)
            fila(CajasLinea(i, 0)) = If(i < 8, CObj(caja.Text.Trim), CObj(Val(caja.Tag & "")))
        Next
    End Sub

    ''' <summary>The row back in the screen's line boxes.</summary>
    Friend Shared Sub FilaALinea(ByVal pantalla As Control, ByVal fila As DataRow)
        For i As Integer = 0 To CajasLinea.GetUpperBound(0)
            Dim caja As Control = pantalla.Controls.Find(CajasLinea(i, 1), True)(0)
            If i < 8 Then caja.Text = fila(CajasLinea(i, 0)).ToString Else caja.Tag = fila(CajasLinea(i, 0))
        Next
    End Sub

    ''' <summary>The row of the line being changed (linea, from 1), or a new row numbered after the others when the line is new or out of the table.</summary>
    Friend Shared Function FilaDeLinea(ByVal tabla As DataTable, ByVal nueva As Boolean, ByVal linea As Integer) As DataRow
        If Not nueva AndAlso linea >= 1 AndAlso linea <= tabla.Rows.Count Then Return tabla.Rows(linea - 1)
        Dim fila As DataRow = tabla.NewRow
        fila("Lin") = tabla.Rows.Count + 1
        tabla.Rows.Add(fila)
        Return fila
    End Function

    ''' <summary>The screen's boxes of those names emptied (an option unchecked).</summary>
    Friend Shared Sub Vaciar(ByVal pantalla As Control, ByVal ParamArray nombres() As String)
        For Each nombre As String In nombres
            For Each caja As Control In pantalla.Controls.Find(nombre, True)
                If TypeOf caja Is RadioButton Then DirectCast(caja, RadioButton).Checked = False Else caja.Text = ""
            Next
        Next
    End Sub

End Class
End Namespace
