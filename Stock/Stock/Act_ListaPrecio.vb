' Windows form for entering a batch of product price updates for the logged-in branch and saving
' them in one call. The user types a barcode, cost, detail price and wholesale price into input
' boxes, and Enter moves through them. Enter on the last box turns the values into a row of
' dtListaPrecioProd, which is shown read-only in dgDetalle. Clicking a grid row loads it back into
' the inputs for editing, and Borrar2 removes it and renumbers the rest; many of these steps run
' through txtFocus, whose Text holds a command that runs when it gains focus. Grabar hands the
' whole table to Insert_ActMasivaPrecio, while window state and gradient colours are read from and
' written back to ElriVo.xml.
Namespace stock
Partial Public Class Act_ListaPrecio
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' color1 and color2 hold the gradient colour names captured when BottomRightColor changes; the
    ''' Closing handler writes them back to ElriVo.xml as PreciosColor1 and PreciosColor2.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    ''' <summary>
    ''' Detail lines being entered. Its Lin column is the 1-based line number, kept equal to row
    ''' index plus one, which every Rows(Linea - 1) lookup depends on. MakeTable replaces this
    ''' instance on load.
    ''' </summary>
    Dim dtListaPrecioProd As New DataTable("detListaPrecioProd")
    ''' <summary>
    ''' Declared as Object, so calls such as myDataSet.Tables and myDataSet.tables are resolved
    ''' late; the detail table is added to it the first time MakeDataSet runs.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")
    Dim myDataSet2 As Object = New DataSet("myDataSet2")
    ''' <summary>
    ''' Lin of the grid row last clicked, or 0 when none is picked; set in dgDetalle_MouseUp and
    ''' reset after an edit or a delete.
    ''' </summary>
    Private Linea As Integer
    ''' <summary>
    ''' 0 while a new line is being typed, 2 after CargarLinea loaded an existing line, in which
    ''' case MakeDataSet overwrites row Linea - 1 instead of appending.
    ''' </summary>
    Private EstadoDetalle As Integer
    Dim ultimaLinea As Integer
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the bulk insert of all lines in Grabar.
    ''' </summary>
    Dim sentActPrecio As New SentPrecioVenta.PrecioVenta

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Order matters: controls are restyled and given the Escape handler first, then the inputs are
    ''' cleared, settings may maximize and recolour the form, and the table must exist before any
    ''' line can be added. Habilitar leaves only cmdNuevo enabled, so Nuevo must run before Grabar
    ''' can be used.
    ''' </summary>
    Private Sub Act_ListaPrecio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        limpiar()
        Configuraciones()
        MakeTable()
        Habilitar()
    End Sub

    ''' <summary>
    ''' Shows the text in the WinPopup1 toast with a fixed title; the popup shows and hides itself,
    ''' so nothing waits for the user.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub

    ''' <summary>
    ''' Settings come from ElriVo.xml in the folder of the executing assembly. "Precios" = "1"
    ''' opens the form maximized, and PreciosColor1 and PreciosColor2 are colour names read with
    ''' Funcion.AColor.
    ''' </summary>
    Sub Configuraciones()
        ' ElriVo.xml must exist beside the assembly and contain configuration/Usuario; otherwise
        ' Load or the loop throws and the form does not finish loading.
        Dim laApp As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Directorio As String = laApp.Location
        Dim Aux As String
        Aux = Directorio
        Aux = IO.Path.GetDirectoryName(Directorio)
        Dim laInfo As New IO.FileInfo(Aux + "\ElriVo.xml")
        Dim lector As New Xml.XmlDocument
        lector.Load(laInfo.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In lector("configuration")("Usuario")
            ' Every add node must carry both key and value attributes, since GetNamedItem returns
            ' Nothing for a missing one and reading Value would then throw; other child nodes are
            ' skipped.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, with no recursion, so controls inside panels or
    ''' group boxes keep their designer font and colour and do not get the Escape handler. Each
    ''' child gets Salir on KeyPress; styling is chosen by exact runtime type name, so a subclass
    ''' with another name is left alone.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Font sizes are the global sizes from Principal plus a quarter point: tamano1 for inputs
        ' and check boxes, tamano2 for labels and group boxes, tamano3 for buttons.
        Dim tamano1 As Single = Principal.TAMANO1 + 0.25
        Dim tamano2 As Single = Principal.TAMANO2 + 0.25
        Dim tamano3 As Single = Principal.TAMANO3 + 0.25
        Dim tamano4 As Single = Principal.TAMANO4 + 0.25
        Dim objeto As Control
        For Each objeto In elControl.Controls
            ' asignamos eventos
            AddHandler objeto.KeyPress, AddressOf Salir
            If objeto.GetType().Name = "TextBox" Or objeto.GetType().Name = "RadioButton" Or objeto.GetType().Name = "TxtConta" Or objeto.GetType().Name = "ComboBox" Or objeto.GetType().Name = "TxtMoneda" Or objeto.GetType().Name = "DataGrid" Then
                objeto.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' The packed colour in Principal.CONCOLOR1 is split into red, green and blue by
                ' Funcion before the colour is built; CONCOLOR2, CONCOLOR4 and CONCOLOR3 are used
                ' the same way for labels, check boxes and buttons.
                objeto.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If

            If objeto.GetType().Name = "Label" Or objeto.GetType().Name = "GroupBox" Then
                objeto.Font = New Font("Microsoft Sans Serif", tamano2, FontStyle.Regular, GraphicsUnit.Point, 0)
                objeto.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If

            If objeto.GetType().Name = "CheckBox" Then
                objeto.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, 0)
                objeto.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If objeto.GetType().Name = "Button" Then
                objeto.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, 0)
                objeto.ForeColor = Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    Private Sub TopLeftColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged

    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. Both colour names are captured only here,
    ''' so color1 picks up the top-left colour only when the bottom-right one changes.
    ''' </summary>
    Private Sub BottomRightColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the base background painting with a diagonal gradient running from TopLeftColor at
    ''' the top-left to BottomRightColor at the bottom-right of the client area. When the client
    ''' area has zero width or height, as when minimized, LinearGradientBrush throws; the empty
    ''' Catch then skips painting, and Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bgBrush As Drawing.Brush = Nothing
        Try
            Try
                bgBrush = New Drawing2D.LinearGradientBrush(ClientRectangle, _
                                                            TopLeftColor.Color, BottomRightColor.Color, _
                                                            Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(bgBrush, ClientRectangle)
            Catch

            End Try
        Finally
            If bgBrush IsNot Nothing Then
                bgBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: the same nodes are rewritten and the file is saved on every
    ''' close, so the next opening restores the maximized state ("1" or "0") and the two colours.
    ''' The same file and node preconditions apply here.
    ''' </summary>
    Private Sub Act_ListaPrecio_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim laApp As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Directorio As String = laApp.Location
        Dim Aux As String
        Aux = Directorio
        Aux = IO.Path.GetDirectoryName(Directorio)
        Dim laInfo As New IO.FileInfo(Aux + "\ElriVo.xml")
        Dim lector As New Xml.XmlDocument
        lector.Load(laInfo.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In lector("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        lector.Save(laInfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to every direct child control by AsignarEventos; character 27 is Escape, which
    ''' closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the branch header (TextBox8, Label30) and the line inputs, setting the code Tags to
    ''' 0, and unbinds the grid; the rows of dtListaPrecioProd are left untouched.
    ''' </summary>
    Private Sub limpiar()
        TextBox9.Text = ""
        TextBox9.Tag = 0
        TextBox10.Text = ""
        TextBox6.Text = ""
        TextBox6.Tag = 0
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda23.Text = ""
        TextBox8.Text = ""
        TextBox8.Tag = 0
        Label30.Text = ""
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
    End Sub

    Private Sub Nuevo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Queues the clear command and focuses txtFocus, whose GotFocus handler runs it.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' txtFocus carries a command in its Text, and focusing it runs that command: "linea" saves the
    ''' current inputs as a line, "agregarNuevoDetalle()" clears them, and "nolimpia" only returns
    ''' to the code box.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The command is switched to the clear command before saving, so on success the second
            ' If below also runs and clears the inputs. agregarDetalle overwrites it with
            ' "nolimpia" when the cost is 0, and the early exit then keeps what the user typed.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub

            TextBox9.Focus()
        End If
        ' These checks are separate Ifs, not ElseIf, so a "linea" command that saved a line falls
        ' through to this block as well.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the inputs and leaves edit mode, because limpiarDetalle sets EstadoDetalle to 0.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Builds a fresh detail table. Columns are added in a different order from their declarations,
    ''' with CodProducto placed eighth, and that order fixes the column positions of the table
    ''' handed to Insert_ActMasivaPrecio. Lin and CodProducto are Int64; prices, cost and IVA are
    ''' stored as text, exactly as typed or looked up.
    ''' </summary>
    Private Sub MakeTable()
        dtListaPrecioProd = New DataTable("detListaPrecioProd")
        Dim colFechaenvio As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodigo As New DataColumn("Codigo", GetType(System.String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim colDescripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim colMoneda As New DataColumn("Moneda", GetType(System.String))
        Dim colPrecioVentaDetalle As New DataColumn("PrecioVentaDetalle", GetType(System.String))
        Dim colPrecioVentaMayorista As New DataColumn("PrecioVentaMayorista", GetType(System.String))
        Dim colCosto As New DataColumn("Costo", GetType(System.String))
        Dim colIVA As New DataColumn("IVA", GetType(System.String))

        dtListaPrecioProd.Columns.Add(colFechaenvio)
        dtListaPrecioProd.Columns.Add(colCodigo)
        dtListaPrecioProd.Columns.Add(colDescripcion)
        dtListaPrecioProd.Columns.Add(colMoneda)
        dtListaPrecioProd.Columns.Add(colPrecioVentaDetalle)
        dtListaPrecioProd.Columns.Add(colPrecioVentaMayorista)
        dtListaPrecioProd.Columns.Add(colCosto)
        dtListaPrecioProd.Columns.Add(colCodProducto)
        dtListaPrecioProd.Columns.Add(colIVA)

    End Sub

    Sub Texto()
        Label31.Text = "Sucursal"
    End Sub

    ''' <summary>
    ''' Validates the inputs and stores them as a line. An empty code only shows a message; an empty
    ''' cost becomes "0", and a zero cost sends focus back to it with the "nolimpia" command so the
    ''' inputs survive. An empty detail or wholesale price leaves without saving. Otherwise the row
    ''' is written or updated, the grid is restyled and rebound, the inputs are cleared, and the
    ''' current cell moves to the last row, also after an edit.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
        Else
            If TxtMoneda4.Text = "" Then
                ' Assigning 0 to Text stores "0", and the next line compares the text numerically,
                ' so a blank box and "0" both count as a missing cost.
                TxtMoneda4.Text = 0
            End If
            If TxtMoneda4.Text = 0 Then
                Mensaje("Ingrese el Costo")
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            Else
                If TxtMoneda21.Text = "" Then
                    txtFocus.Text = "nolimpiar"
                    Exit Sub
                End If
                If TxtMoneda23.Text = "" Then
                    Exit Sub
                Else
                    MakeDataSet()
                    MakeDataStyle()

                    Me.dgDetalle.DataSource = myDataSet.tables("detListaPrecioProd")
                    If dtListaPrecioProd.Rows.Count < 0 Then
                        Me.dgDetalle.TableStyles.Clear()
                        Me.dgDetalle.DataSource = Nothing
                    End If
                    limpiarDetalle()
                    Dim RowActual As Integer = dtListaPrecioProd.Rows.Count - 1
                    Dim Celda As DataGridCell = New DataGridCell(RowActual, 0)
                    Me.dgDetalle.CurrentCell = Celda
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilt on every save. MappingName must match the table name for the grid to apply the
    ''' style. Each column width copies the width of the matching input box, so the grid lines up
    ''' under the inputs. CodProducto has no column style and so is not shown; the grid is
    ''' read-only, and lines change only through the inputs.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tableStyle2 As New DataGridTableStyle
        tableStyle2.MappingName = "detListaPrecioProd"
        tableStyle2.AlternatingBackColor = Color.LightGray

        Dim column As DataGridTextBoxColumn
        column = New DataGridTextBoxColumn
        column.MappingName = "Lin"
        column.HeaderText = ""
        column.Width = 15
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Codigo"
        column.HeaderText = "Codigo"
        column.Width = TextBox9.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Descripcion"
        column.HeaderText = "Descripción"
        column.Width = TextBox10.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Moneda"
        column.HeaderText = "Moneda"
        column.Width = TextBox6.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "IVA"
        column.HeaderText = "Iva"
        column.Width = TextBox1.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "Costo"
        column.HeaderText = "Costo"
        column.Width = TxtMoneda4.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "PrecioVentaDetalle"
        column.HeaderText = "Precio Venta Det"
        column.Width = TxtMoneda21.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        column = New DataGridTextBoxColumn
        column.MappingName = "PrecioVentaMayorista"
        column.HeaderText = "Precio Venta May"
        column.Width = TxtMoneda23.Size.Width
        tableStyle2.GridColumnStyles.Add(column)

        tableStyle2.SelectionBackColor = Color.PaleGreen

        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(tableStyle2)

    End Sub

    ''' <summary>
    ''' Creates or updates one row from the inputs. Moneda is always the description of currency
    ''' code 1, and IVA is looked up from the product's own CODIVA by barcode, so the text in
    ''' TextBox6 and TextBox1 does not reach the row. CodProducto is also looked up by barcode.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Int32 = 0)

        ' Adds the table to the dataset only once; Contains checks by name, so later saves reuse
        ' the same table.
        If myDataSet.Tables.Contains("detListaPrecioProd") = False Then
            myDataSet.Tables.Add(dtListaPrecioProd)
        End If
        ' Edit mode: Linea is 1-based, so picking Lin 3 rewrites row index 2. Linea and
        ' EstadoDetalle are then reset so that the next save appends.
        If EstadoDetalle = 2 Then
            dtListaPrecioProd.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            dtListaPrecioProd.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            dtListaPrecioProd.Rows(Linea - 1).Item("Moneda") = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
            dtListaPrecioProd.Rows(Linea - 1).Item("IVA") = sentFuncion.Descripcion_Tabla("NUMIVA", "IVA", "CODIVA", sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), Principal.EmpCodigo)
            dtListaPrecioProd.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            dtListaPrecioProd.Rows(Linea - 1).Item("PrecioVentaDetalle") = TxtMoneda21.Text
            dtListaPrecioProd.Rows(Linea - 1).Item("PrecioVentaMayorista") = TxtMoneda23.Text
            dtListaPrecioProd.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

            ultimaLinea = Linea - 1
            Linea = 0
            EstadoDetalle = 0
        Else
            ' New line: with 3 rows present, renglon is 4, Lin is set to 4, and the fields are
            ' written to row index 3, the row just added.
            Dim renglon As Int32 = dtListaPrecioProd.Rows.Count + 1
            Dim Row As DataRow
            Row = dtListaPrecioProd.NewRow
            Row.Item("Lin") = renglon
            dtListaPrecioProd.Rows.Add(Row)
            dtListaPrecioProd.Rows(renglon - 1).Item("Codigo") = TextBox9.Text
            dtListaPrecioProd.Rows(renglon - 1).Item("Descripcion") = TextBox10.Text
            dtListaPrecioProd.Rows(renglon - 1).Item("Moneda") = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
            dtListaPrecioProd.Rows(renglon - 1).Item("IVA") = sentFuncion.Descripcion_Tabla("NUMIVA", "IVA", "CODIVA", sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), Principal.EmpCodigo)
            dtListaPrecioProd.Rows(renglon - 1).Item("Costo") = TxtMoneda4.Text
            dtListaPrecioProd.Rows(renglon - 1).Item("PrecioVentaDetalle") = TxtMoneda21.Text
            dtListaPrecioProd.Rows(renglon - 1).Item("PrecioVentaMayorista") = TxtMoneda23.Text
            dtListaPrecioProd.Rows(renglon - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)

            ultimaLinea = 0
        End If
    End Sub

    Private Sub MakeTotales()

    End Sub

    ''' <summary>
    ''' Clears only the line inputs and returns to new-line mode, leaving the branch header intact;
    ''' Volcar1 is brought in front of Volcar2.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox6.Text = ""
        TextBox1.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda21.Text = ""
        TxtMoneda23.Text = ""
        EstadoDetalle = 0
    End Sub

    Private Sub EliminarDetalle()

        If Linea Then
            Dim Mensaje2 As New frmMensaje
            Mensaje2.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            Mensaje2.ShowDialog()

            If Mensaje2.DialogResult = DialogResult.Yes Then
                Dim dSet As New System.Data.DataSet
                Dim Row1 As Int32
                Row1 = Linea - 1
                Linea = 0
                Try
                    dtListaPrecioProd.Rows(Row1).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                For Row1 = 0 To dtListaPrecioProd.Rows.Count - 1
                    dtListaPrecioProd.Rows(Row1).Item("Lin") = Row1 + 1
                Next
                EstadoDetalle = 0
            Else
                Me.dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
            Mensaje2.Dispose()
        End If
        If dtListaPrecioProd.Rows.Count Then
            Me.dgDetalle.DataSource = myDataSet.Tables("detListaPrecioProd")
            Dim RowActual As Int32 = dtListaPrecioProd.Rows.Count - 1
            Dim Celda As DataGridCell = New DataGridCell(RowActual, 0)
            Me.dgDetalle.CurrentCell = Celda
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing

            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads line Linea back into the inputs and enters edit mode (EstadoDetalle 2), so the next
    ''' save overwrites that row. The detail and wholesale prices are not loaded from the row; their
    ''' boxes keep their current text, usually empty after the last save, and must be filled before
    ''' Enter on TxtMoneda23 saves.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = dtListaPrecioProd.Rows(Linea - 1).Item("Codigo")
        TextBox9.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
        TextBox10.Text = (dtListaPrecioProd.Rows(Linea - 1).Item("Descripcion"))

        TextBox1.Text = dtListaPrecioProd.Rows(Linea - 1).Item("IVA")
        TextBox6.Text = (dtListaPrecioProd.Rows(Linea - 1).Item("MONEDA"))
        Dim numero As Decimal
        ' Costo is stored as text; assigning it to a Decimal converts it, and TextoSQL is then
        ' given the resulting text.
        numero = dtListaPrecioProd.Rows(Linea - 1).Item("Costo")
        TxtMoneda4.Text = numero
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda4.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Opens the shared product search, filtered by PRODUCTOACTIVO = 1 and a CODEMPRESA condition.
    ''' It reports back through Campo_clave_tablas, Campo_numero_tablas and
    ''' Campo_descripcion_tablas, and a zero key means nothing was chosen.
    ''' </summary>
    Private Sub BuscarProductos()
        Call Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", " P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "P.CODIGOORIGINAL", "CODIGO ORIGINAL", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas
        End If
    End Sub

    ''' <summary>
    ''' Starts a load for the logged-in branch by showing its number and description; Deshabilitar
    ''' then swaps the buttons so that Grabar is available and Nuevo is not.
    ''' </summary>
    Sub Nuevo()
        TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        TextBox8.Tag = Principal.SucCodigo
        Label30.Text = Principal.SucDescripcion
        TextBox9.Focus()
        Deshabilitar()
    End Sub

    Sub Habilitar()
        Me.cmdGrabar.Enabled = False
        Me.cmdNuevo.Enabled = True
    End Sub

    Sub Deshabilitar()
        Me.cmdNuevo.Enabled = False
        Me.cmdGrabar.Enabled = True
    End Sub

    ''' <summary>
    ''' With no lines, only a message is shown. Otherwise the table goes to Insert_ActMasivaPrecio
    ''' with the company, user and branch codes; on failure the lines stay so the user can try
    ''' again. On success the form, inputs and rows are cleared and Nuevo refills the branch header,
    ''' leaving Grabar enabled for the next batch.
    ''' </summary>
    Sub Grabar()
        Dim ok As Boolean
        If dtListaPrecioProd.Rows.Count = 0 Then
            Mensaje("La carga no tiene detalle")
        Else
            ok = sentActPrecio.Insert_ActMasivaPrecio(dtListaPrecioProd, Principal.EmpCodigo, Principal.UsuCodigo, Principal.SucCodigo)
            If ok Then
                Mensaje("Los precios cargados se insertaron correctamente")
            Else
                Mensaje("Error al Grabar")
                Exit Sub
            End If
            limpiar()
            limpiarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"

            dtListaPrecioProd.Rows.Clear()
            Nuevo()
        End If

    End Sub


    Private Sub TxtMoneda23_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda23.TextChanged

    End Sub

    ''' <summary>
    ''' Enter on the last input: with a wholesale price present it issues the "linea" command to
    ''' save the line; when the price is empty it asks for data and resets the code and description.
    ''' Setting KeyAscii to 0 marks the key handled so the Enter is not passed on.
    ''' </summary>
    Private Sub TxtMoneda23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda23.Text.Trim <> "" Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                Mensaje("Debe cargar datos para el datalle")
                TextBox9.Tag = 0
                TextBox9.Text = ""
                TextBox10.Text = ""
                TextBox9.Focus()
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    ''' <summary>
    ''' A click that hits no row gives a HitTest row of -1, so reading the cell throws and the empty
    ''' Catch leaves Linea and the inputs as they were. Otherwise column 0 (Lin) of the clicked row
    ''' becomes Linea, and that line is loaded for editing.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim grillaDet As DataGrid = CType(sender, DataGrid)
            Dim xHTI As DataGrid.HitTestInfo = grillaDet.HitTest(e.X, e.Y)

            Linea = dgDetalle.Item(xHTI.Row, 0)
            dgDetalle.Select(xHTI.Row)
            CargarLinea()
            TxtMoneda4.Focus()
        Catch
        Finally
        End Try
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves the typed currency number to its code in Tag; a Tag of 0 means no match, and focus
    ''' is sent back to the box.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim <> "" Then
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo)
            If TextBox6.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox6.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keys outside the allowed set (letters including Spanish accented ones, digits, / &amp; # @,
    ''' Backspace, Enter and *) are zeroed and swallowed. Enter moves on to the IVA box. * opens the
    ''' currency search; on OK the chosen code goes to Tag and its number to Text.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strCadenaValida As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(strCadenaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 42 Then
            Dim Campo As String = "RTRIM(DESMONEDA)"
            Dim condicion As String = "CODEMPRESA = "
            Dim Buscar As New Buscar()
            ' This local sentFuncion shadows the field only for the search query; Me.sentFuncion
            ' below refers to the field.
            Dim sentFuncion As New Funcion.Funcion

            ' Asing text to Header label.
            Buscar.Text = "Moneda"

            Buscar.Cargar_Datos(sentFuncion.Buscar_Tabla("CODMONEDA", "NUMMONEDA", Campo, "MONEDA", condicion, Principal.EmpCodigo, 1))
            Buscar.ShowDialog()

            If Buscar.DialogResult = DialogResult.OK Then

                Dim res As parametros = Buscar.ResultadoBusqueda

                TextBox6.Tag = res.CodBuscar

                TextBox6.Text = Me.sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo)

            End If

            Buscar.Dispose()

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' A valid barcode fills the description, the currency (code 1) and the product's IVA only in
    ''' new-line mode (EstadoDetalle 0); while a line is being edited, a valid code changes nothing
    ''' else. An unknown code, for which Validar_Tabla returns 0, is cleared with a message.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            Dim CodPro As Int64 = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, Principal.EmpCodigo)
            If Not CodPro = 0 Then
                If EstadoDetalle = 0 Then
                    TextBox10.Text = ""
                    TextBox10.Tag = 0
                    'Validamos si existe en el detalle
                    Dim lin As Int32
                    ' Each existing line's code is compared with the typed one. A match shows a
                    ' message and leaves before the Tag and description are filled, so the same
                    ' product cannot be entered twice as a new line.
                    For lin = 1 To dtListaPrecioProd.Rows.Count
                        If (EstadoDetalle = 2 And lin <> Linea) Then
                            If dtListaPrecioProd.Rows(lin - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!")
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If EstadoDetalle = 0 Then
                                If dtListaPrecioProd.Rows(lin - 1).Item("codigo") = TextBox9.Text Then
                                    Mensaje("Ya existe este codigo en el detalle...!")
                                    TextBox9.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                    TextBox9.Tag = CodPro
                    TextBox10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", CodPro, Principal.EmpCodigo)

                    TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", 1, Principal.EmpCodigo)
                    TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMIVA", "IVA", "CODIVA", sentFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo), Principal.EmpCodigo)

                End If
            Else
                Mensaje("Producto no existe, Favor Verifique")
                TextBox9.Text = ""
                TextBox9.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' * opens the product search. Enter with a code moves to the cost box; Enter on an empty code
    ''' with at least one line moves to the Grabar button, so a blank code ends data entry.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            BuscarProductos()
            e.Handled = True
        End If

        If KeyAscii = 13 And TextBox9.Text <> "" Then
            TxtMoneda4.Focus()
        End If
        If TextBox9.Text = "" And KeyAscii = 13 And dtListaPrecioProd.Rows.Count > 0 Then
            Me.cmdGrabar.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same path as Enter on the wholesale price box: the "linea" command saves the current inputs
    ''' as a line.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub

    ''' <summary>
    ''' Deletes the line last picked in the grid, after confirmation.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub


    ''' <summary>
    ''' Enter moves from cost to detail price, part of the chain code, cost, detail price, wholesale
    ''' price.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda21.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda21_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda21.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the wholesale price box, where the next Enter saves the line.
    ''' </summary>
    Private Sub TxtMoneda21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda23.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub


    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Same character filter as TextBox6. Enter moves to the cost box; * opens the IVA search,
    ''' putting the chosen code in Tag and its number in Text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strCadenaValida As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(strCadenaValida, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 42 Then
            Dim Campo As String = "RTRIM(NUMIVA)"
            Dim condicion As String = "CODEMPRESA = "
            Dim Buscar As New Buscar()
            Dim sentFuncion As New Funcion.Funcion

            ' Asing text to Header label.
            Buscar.Text = "IVA"

            Buscar.Cargar_Datos(sentFuncion.Buscar_Tabla("CODIVA", "NUMIVA", Campo, "IVA", condicion, Principal.EmpCodigo, 1))
            Buscar.ShowDialog()

            If Buscar.DialogResult = DialogResult.OK Then
                Dim res As parametros = Buscar.ResultadoBusqueda
                TextBox1.Tag = res.CodBuscar
                TextBox1.Text = Me.sentFuncion.Descripcion_Tabla("NUMIVA", "IVA", "CODIVA", TextBox1.Tag, Principal.EmpCodigo)
            End If

            Buscar.Dispose()

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed IVA number to its code in Tag; a Tag of 0 means no match, and focus is
    ''' sent back to the box.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", TextBox1.Text, Principal.EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

End Class
End Namespace
