' Shows the lines of an order that could not be fully covered and lets the user mark each one from
' the keyboard or buttons. On load, cargardetalle2 fetches the lines for the order code held in
' TextBox2.Tag and copies each one through the staging fields into detPedidoNo, which is bound to
' dgCredito. A click on the grid stores the row's Lin in Linea, and the Add, Unmark and Delete
' commands then set that row's Estado to "A", "P" or "E". Window state and gradient colours are
' read from and written back to ElriVo.xml.
Imports System.Drawing
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class frmPedidoNoCubierto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Colour names captured by ColorChanged; both stay Nothing until a colour changes, so _Closing
    ''' then leaves the stored colour entries as they were.
    ''' </summary>
    Dim color1, color2 As String

    ''' <summary>
    ''' Applies the saved window state and gradient colours from ElriVo.xml, read from the
    ''' assembly's folder. Entries live under configuration/Usuario as "add" nodes keyed by the form
    ''' name: the bare name holds "1" for maximised and anything else for normal, and Name &amp;
    ''' "Color1"/"Color2" hold colour names.
    ''' </summary>
    Private Sub Configuraciones()
        ' The XML file is found next to the executing assembly, not in the working directory.
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = a.Location
        Dim FullPath As String = Ruta
        FullPath = Path.GetDirectoryName(Ruta)
        Dim Archivos As New IO.FileInfo(FullPath & "\" & "ElriVo.xml")
        Dim docXML As New XmlDocument
        Dim Lista As XmlNodeList
        Dim nodos As XmlNode
        docXML.Load(Archivos.FullName)

        ' XmlNode.Item returns Nothing when the element is absent, so a file without
        ' configuration/Usuario fails here with a NullReferenceException.
        Lista = docXML.Item("configuration").Item("Usuario").ChildNodes
        For Each nodos In Lista
            ' Other child nodes, such as comments, are skipped. An "add" node without a key or
            ' value attribute would throw on .Value.
            If nodos.Name = "add" Then
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored value is the form ColorChanged writes through Color.Name: a known
                    ' colour name or a hexadecimal ARGB value.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodos.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the window state and colours back into the same entries of ElriVo.xml. Only existing
    ''' keys are updated; no node is ever added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = a.Location
        Dim FullPath As String = Ruta
        FullPath = Path.GetDirectoryName(Ruta)
        Dim Archivos As New IO.FileInfo(FullPath & "\" & "ElriVo.xml")
        Dim docXML As New XmlDocument
        Dim Lista As XmlNodeList
        Dim nodos As XmlNode
        docXML.Load(Archivos.FullName)

        Lista = docXML.Item("configuration").Item("Usuario").ChildNodes
        For Each nodos In Lista
            If nodos.Name = "add" Then
                If nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimised window is stored as "0", which Configuraciones restores as
                    ' Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If Not color1 Is Nothing AndAlso nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodos.Attributes.GetNamedItem("value").Value = color1
                End If

                If Not color2 Is Nothing AndAlso nodos.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodos.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' The file is rewritten on every close, even when no value changed.
        docXML.Save(Archivos.FullName)
    End Sub
    ''' <summary>
    ''' Refresh repaints the gradient at once. Both names are captured whenever either colour
    ''' changes, so both are written on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' The base method is not called, so the gradient from TopLeftColor to BottomRightColor
    ''' replaces the default background. When the client area has zero width or height, as when
    ''' minimised, the brush constructor throws, the exception is discarded, b stays Nothing and the
    ''' Finally skips Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                      Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch ex As Exception

        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    Public Sub Limpiar()
        Me.TextBox2.Visible = False
    End Sub
    ''' <summary>
    ''' The Escape handler is attached first, then TextBox2 is hidden, then the detail is loaded.
    ''' TextBox2.Tag carries the order code for the query, so it is set before the form loads.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Me.TextBox2.Visible = False
        cargardetalle2()
    End Sub
    Private Sub Texto()
        ' Form-level Escape handler; dgCredito_KeyPress handles the same key for keys typed in the
        ' grid.
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asci As Short = Asc(e.KeyChar)
        If asci = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Repaints so the gradient is stretched over the new client size.
    ''' </summary>
    Private Sub frmPedidoNocubierto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Only digits, Enter (13) and Backspace (8) are accepted. Any other key, for example "a", gets
    ''' InStr = 0, becomes 0, and is discarded through e.Handled.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim asci As Short = Asc(e.KeyChar)
        Dim acepta = "0123456789" & Chr(13) & Chr(8)
        If InStr(acepta, Chr(asci)) = 0 Then
            asci = 0
        Else
            If asci = 13 Then

            End If
        End If
        If asci = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub btAceptarVe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lin value (1-based) of the last clicked grid row; it is 0 until a row is clicked, and the
    ''' mark commands do nothing while it is 0.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Any exception from the hit test or cell lookup is discarded, leaving Linea as it was. Focus
    ''' always ends on cmdAgregar.
    ''' </summary>
    Private Sub dgCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCredito.MouseUp
        Try
            Dim myGrid As System.Windows.Forms.DataGrid
            myGrid = CType(sender, DataGrid)
            Dim u As DataGrid.HitTestInfo
            u = myGrid.HitTest(e.X, e.Y)
            ' Column 0 is Lin in the table style. Sorting is disabled, so Lin equals the row index
            ' plus one: clicking the third row gives Linea 3, and the commands then change
            ' Rows(2).
            Linea = dgCredito.Item(u.Row, 0)
            dgCredito.Select(u.Row)
        Catch ex As Exception
        Finally
            Me.cmdAgregar.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' F3, F4 and F5 run the three mark commands. Their EventArgs is passed as Nothing, which they
    ''' do not read.
    ''' </summary>
    Private Sub frmPedidoNocubierto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F3 Then
            cmdAgregar_Click(Me, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.F4 Then
            cmdDesmarca_Click(Me, Nothing)
        End If
        If e.KeyCode = Windows.Forms.Keys.F5 Then
            cmdEliminar_Click(Me, Nothing)
        End If
    End Sub

    'INGRESAR DETALLE	
    Public detPedidoNo As New DataTable

#Region "DET PEDIDO NO CUBIERTO "
    ''' <summary>
    ''' Holds the raw query result that cargardetalle2 copies from.
    ''' </summary>
    Private dt As New DataTable
    ''' <summary>
    ''' Supplies DsDetallePedidoNoCubierto, the detail query used by cargardetalle2.
    ''' </summary>
    Private objVentas As New SentVentasAut.Form1
    ''' <summary>
    ''' The fields from here on are staging values: cargardetalle2 sets them from one source row,
    ''' and MakeDataSet then copies them into a new detPedidoNo row. So MakeDataSet is only
    ''' meaningful right after they are set.
    ''' </summary>
    Private Lin As Integer
    Private CodPedido As Int64
    Private CodProducto As Int64
    Private CodigoBarra As String
    Private Desproducto As String
    Private CantidadPen As Decimal
    Private Estado As Char
    Private CantidadDis As Decimal
    Private CodMoneda As Int64
    Private Iva As Decimal
    Private Coheficiente As Decimal
    Private PrecioVentaBruto As Decimal
    Private CostoUltimo As Decimal
    Private Descuento As Decimal
    Private Porcencomi As Decimal
    Private PrecioVentaLista As Decimal
    Private CostoPromedio As Decimal
#End Region

#Region "MAKE DETALLADO PEDIDO NO CUBIERTO"
    ''' <summary>
    ''' Recreates detPedidoNo on every call, replacing any earlier table and its rows. Lin is Int64
    ''' and every other column is String, so decimal and numeric values are stored as their string
    ''' form.
    ''' </summary>
    Public Sub MakeTable1()
        detPedidoNo = New DataTable("detPedidoNo")

        Dim XLin As New DataColumn("Lin", GetType(Int64))
        Dim XCodPedido As New DataColumn("CodPedido", GetType(String))
        Dim XCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim XCodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim XDespProducto As New DataColumn("Desproducto", GetType(String))
        Dim XCantidadpen As New DataColumn("Cantidadpen", GetType(String))
        Dim XCantidaddis As New DataColumn("Cantidaddis", GetType(String))
        Dim XEstado As New DataColumn("Estado", GetType(String))
        Dim XCodmoneda As New DataColumn("Codmoneda", GetType(String))
        Dim Xiva As New DataColumn("Iva", GetType(String))
        Dim XCoheficiente As New DataColumn("Coheficiente", GetType(String))
        Dim XPrecioVentaBruto As New DataColumn("PrecioVentaBruto", GetType(String))
        Dim XCostoUltimo As New DataColumn("CostoUltimo", GetType(String))
        Dim XDescuento As New DataColumn("Descuento", GetType(String))
        Dim XPorcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim XPrecioVentaLista As New DataColumn("PrecioVentaLista", GetType(String))
        Dim XCostoPromedio As New DataColumn("CostoPromedio", GetType(String))

        detPedidoNo.Columns.Add(XLin)
        detPedidoNo.Columns.Add(XCodPedido)
        detPedidoNo.Columns.Add(XCodProducto)
        detPedidoNo.Columns.Add(XCodigoBarra)
        detPedidoNo.Columns.Add(XDespProducto)
        detPedidoNo.Columns.Add(XCantidadpen)
        detPedidoNo.Columns.Add(XCantidaddis)
        detPedidoNo.Columns.Add(XEstado)
        detPedidoNo.Columns.Add(XCodmoneda)
        detPedidoNo.Columns.Add(Xiva)
        detPedidoNo.Columns.Add(XCoheficiente)
        detPedidoNo.Columns.Add(XPrecioVentaBruto)
        detPedidoNo.Columns.Add(XCostoUltimo)
        detPedidoNo.Columns.Add(XDescuento)
        detPedidoNo.Columns.Add(XPorcencomi)
        detPedidoNo.Columns.Add(XPrecioVentaLista)
        detPedidoNo.Columns.Add(XCostoPromedio)
    End Sub

    ''' <summary>
    ''' The style applies only because MappingName matches the table name "detPedidoNo". Six columns
    ''' are shown; prices, costs and codes stay in the table but are hidden.
    ''' </summary>
    Public Sub MakeDataStyle1()
        Dim TableStyle As New DataGridTableStyle

        TableStyle.MappingName = "detPedidoNo"
        TableStyle.AlternatingBackColor = Color.LightGray
        ' Keeps displayed row order equal to table order, which the Lin lookup in
        ' dgCredito_MouseUp relies on.
        TableStyle.AllowSorting = False

        Dim LinColStyle As DataGridTextBoxColumn
        LinColStyle = New DataGridTextBoxColumn
        LinColStyle.MappingName = "Lin"
        LinColStyle.HeaderText = "N°"
        LinColStyle.Width = 50
        TableStyle.GridColumnStyles.Add(LinColStyle)

        Dim CodigoBarraColStyle As DataGridTextBoxColumn
        CodigoBarraColStyle = New DataGridTextBoxColumn
        CodigoBarraColStyle.MappingName = "CodigoBarra"
        CodigoBarraColStyle.HeaderText = "Producto"
        CodigoBarraColStyle.Width = 80
        TableStyle.GridColumnStyles.Add(CodigoBarraColStyle)

        Dim desproductoColStyle As DataGridTextBoxColumn
        desproductoColStyle = New DataGridTextBoxColumn
        desproductoColStyle.MappingName = "Desproducto"
        desproductoColStyle.HeaderText = ""
        desproductoColStyle.Width = 145
        TableStyle.GridColumnStyles.Add(desproductoColStyle)

        Dim CantPenColStyle As DataGridTextBoxColumn
        CantPenColStyle = New DataGridTextBoxColumn
        CantPenColStyle.MappingName = "Cantidadpen"
        CantPenColStyle.HeaderText = "Cantidad"
        CantPenColStyle.Width = 50
        CantPenColStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(CantPenColStyle)

        Dim CantdisColStyle As DataGridTextBoxColumn
        CantdisColStyle = New DataGridTextBoxColumn
        CantdisColStyle.MappingName = "Cantidaddis"
        CantdisColStyle.HeaderText = "Existencia"
        CantdisColStyle.Width = 50
        CantdisColStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(CantdisColStyle)

        Dim EstadoColStyle As DataGridTextBoxColumn
        EstadoColStyle = New DataGridTextBoxColumn
        EstadoColStyle.MappingName = "Estado"
        EstadoColStyle.HeaderText = "Marca"
        EstadoColStyle.Width = 50
        EstadoColStyle.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(EstadoColStyle)

        TableStyle.SelectionBackColor = Color.LightBlue

        dgCredito.ReadOnly = True
        ' Cleared before adding, so repeated loads do not stack styles for the same mapping name.
        dgCredito.TableStyles.Clear()
        dgCredito.TableStyles.Add(TableStyle)
    End Sub
#End Region

    Private Sub cargardetalle2()
        MakeTable1()

        ' The branch and company codes come from Principal; the order code comes from
        ' TextBox2.Tag.
        dt = objVentas.DsDetallePedidoNoCubierto(CStr(TextBox2.Tag), CStr(Principal.SucCodigo), Principal.EmpCodigo)
        detPedidoNo.Rows.Clear()
        ' There is no Catch here. A failing conversion, such as CDec on a DBNull value, ends the
        ' loop, but the Finally still binds the rows added so far before the exception leaves the
        ' method.
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                Lin = CInt(dt.Rows(i).Item("LIN"))
                CodPedido = CLng(dt.Rows(i).Item("CODPEDIDO"))
                CodProducto = CLng(dt.Rows(i).Item("CODPRODUCTO"))
                CodigoBarra = CStr(dt.Rows(i).Item("CODIGOBARRA"))
                Desproducto = CStr(dt.Rows(i).Item("DESPRODUCTO"))
                CantidadPen = CDec(dt.Rows(i).Item("CANTIDADPEN"))
                CantidadDis = CDec(dt.Rows(i).Item("CANTIDADDIS"))
                ' CChar keeps only the first character of the status value.
                Estado = CChar(dt.Rows(i).Item("ESTADO"))
                CodMoneda = CLng(dt.Rows(i).Item("CODMONEDA"))
                PrecioVentaBruto = CDec(dt.Rows(i).Item("PrecioVentaBruto"))
                CostoUltimo = CDec(dt.Rows(i).Item("CostoUltimo"))
                Descuento = CDec(dt.Rows(i).Item("descuento"))
                PrecioVentaLista = CDec(dt.Rows(i).Item("PrecioVentaLista"))
                CostoPromedio = CDec(dt.Rows(i).Item("CostoPP"))
                Iva = CDec(dt.Rows(i).Item("IVA"))
                Coheficiente = CDec(dt.Rows(i).Item("coheficiente"))
                Porcencomi = CDec(dt.Rows(i).Item("PORCENCOMI"))
                MakeDataSet()
            Next
        Finally
            MakeDataStyle1()
            Try
                If detPedidoNo.Rows.Count <> 0 Then
                    dgCredito.DataSource = detPedidoNo
                    ' Puts the cursor on the last row. With 4 rows the cell is (3, 0).
                    dgCredito.CurrentCell = New DataGridCell(detPedidoNo.Rows.Count - 1, 0)
                Else
                    ' With no rows, the styles are removed and the grid is unbound, so it shows
                    ' nothing.
                    dgCredito.TableStyles.Clear()
                    dgCredito.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End Try
    End Sub

    'GRABO DETALLE
    Private Sub MakeDataSet()
        ' Lin is numbered in insertion order: with 2 rows already present, the new row gets Lin 3
        ' and is then filled through Rows(2), the row just added.
        Dim row As DataRow
        Dim tablePosition As Integer
        tablePosition = detPedidoNo.Rows.Count + 1
        row = detPedidoNo.NewRow
        row("Lin") = tablePosition
        detPedidoNo.Rows.Add(row)
        detPedidoNo.Rows(tablePosition - 1)("CodPedido") = CodPedido
        detPedidoNo.Rows(tablePosition - 1)("CodProducto") = CodProducto
        detPedidoNo.Rows(tablePosition - 1)("CodigoBarra") = CodigoBarra
        detPedidoNo.Rows(tablePosition - 1)("Desproducto") = Desproducto
        ' Names such as "CantidadPen" and "PorcenComi" differ in case from the columns created in
        ' MakeTable1. DataTable column lookup falls back to a case-insensitive match, so they
        ' resolve to the same columns.
        detPedidoNo.Rows(tablePosition - 1)("CantidadPen") = CantidadPen
        detPedidoNo.Rows(tablePosition - 1)("CantidadDis") = CantidadDis
        detPedidoNo.Rows(tablePosition - 1)("Estado") = Estado
        detPedidoNo.Rows(tablePosition - 1)("Codmoneda") = CodMoneda
        detPedidoNo.Rows(tablePosition - 1)("Iva") = Iva
        detPedidoNo.Rows(tablePosition - 1)("Coheficiente") = Coheficiente
        detPedidoNo.Rows(tablePosition - 1)("PrecioVentaBruto") = PrecioVentaBruto
        detPedidoNo.Rows(tablePosition - 1)("CostoUltimo") = CostoUltimo
        detPedidoNo.Rows(tablePosition - 1)("Descuento") = Descuento
        detPedidoNo.Rows(tablePosition - 1)("PrecioVentaLista") = PrecioVentaLista
        detPedidoNo.Rows(tablePosition - 1)("CostoPromedio") = CostoPromedio
        detPedidoNo.Rows(tablePosition - 1)("PorcenComi") = Porcencomi
    End Sub

    ''' <summary>
    ''' The loop only acts when Linea falls within 1 to Rows.Count, so a stale Linea beyond the
    ''' table changes nothing. With Linea 2 and 5 rows, Rows(1) gets Estado "A".
    ''' </summary>
    Private Sub cmdAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregar.Click
        Dim k As Integer
        If Me.Linea > 0 Then
            For k = 0 To detPedidoNo.Rows.Count - 1
                If Me.Linea = (k + 1) Then
                    detPedidoNo.Rows(Me.Linea - 1)("Estado") = "A"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same row selection as cmdAgregar_Click, but the row's Estado is set back to "P".
    ''' </summary>
    Private Sub cmdDesmarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesmarca.Click
        Dim k As Integer
        If Me.Linea > 0 Then
            For k = 0 To detPedidoNo.Rows.Count - 1
                If Me.Linea = (k + 1) Then
                    detPedidoNo.Rows(Me.Linea - 1)("Estado") = "P"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The row is not removed from the table; only its Estado becomes "E", and it stays visible in
    ''' the grid.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Dim k As Integer
        If Me.Linea > 0 Then
            For k = 0 To detPedidoNo.Rows.Count - 1
                If Me.Linea = (k + 1) Then
                    detPedidoNo.Rows(Me.Linea - 1)("Estado") = "E"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Escape pressed while the grid has focus closes the form.
    ''' </summary>
    Private Sub dgCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgCredito.KeyPress
        Dim asci As Short = Asc(e.KeyChar)
        If asci = 27 Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
