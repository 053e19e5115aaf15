' Keeps three in-memory detail tables for a stock replenishment form (per-branch lines, their
' lot/expiry breakdown, and the "positivo" lines), fills them from the form's entry controls, and
' builds the grid layout for the lot/expiry breakdown. MakeDataSetDetSucursal and
' MakeDataSetPositivo share one protocol: when EstadoDetalle is 2 they overwrite the row at the
' 1-based position Linea, and otherwise they append a row numbered Count + 1. After an overwrite
' they copy the row number into LineaModificada, set EstadoDetalleModificado to 2, and clear Linea
' and EstadoDetalle, so the caller must set both again before each edit. Every write to those two
' tables ends by recomputing a footer total. The tables must already exist, as MakeTablePositivo
' creates detReposicionPos, before any row is written.
Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

#Region " Variables Locales "
    '-----------------------
    ' numero de linea para los ingresos en las grillas
    ' numero de linea para la modificación en las grillas
    ' numero de estado utilizado para identificar el ingreso o la modificación 
    ' numero de estado utilizado para identificar el ingreso o la modificación 
    'captura el valor para eliminar
#End Region

#Region "Declaracion de las DetReposicion"
    '--------------------------------------
#End Region
#Region "Del detalle de la sucursales"

#Region "Carga del dataset detReposicionDetSucursal"
    ''' <summary>
    ''' Copies the current entry controls into one row of detReposicionDetSucursal, either replacing
    ''' an existing line or appending a new one. Linea is 1-based, so Linea = 3 writes Rows(2). The
    ''' branch number and branch description are not typed by the user: each save runs two
    ''' Descripcion_Tabla lookups keyed on TextBox15.Tag and the company code.
    ''' </summary>
    Private Sub MakeDataSetDetSucursal()
        ' Any value other than 2, including Nothing or 0, falls through to the insert branch.
        If EstadoDetalle = 2 Then
            'ACTUALIZACION DE UN ITEM
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("Descripcion") = TextBox7.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("VentaTotal") = TxtMoneda17.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("StockCadena") = TxtMoneda7.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("PromVenta") = TxtMoneda10.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("TotalPedido") = TxtMoneda5.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("StockDias") = TxtMoneda11.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("Transferible") = TxtMoneda16.Text
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("CodSucursal") = TextBox15.Tag
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("NumSucursal") = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox15.Tag, Principal.EmpCodigo)
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("DesSucursal") = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox15.Tag, Principal.EmpCodigo)
            detReposicionDetSucursal.Rows(Me.Linea - 1).Item("ManejaVenc") = TextBox14.Text

            ' Records which row was just changed. Clearing Linea and EstadoDetalle makes the next
            ' call insert unless the caller arms edit mode again.
            LineaModificada = Me.Linea
            EstadoDetalleModificado = 2
            Me.Linea = Nothing
            EstadoDetalle = Nothing
        Else
            'INSERCION DE UN ITEM
            Dim NFila As Integer
            Dim NewRow As DataRow
            ' The new line number is one past the current row count: with 4 rows, NFila is 5 and
            ' the row lands at index 4.
            NFila = detReposicionDetSucursal.Rows.Count + 1

            NewRow = detReposicionDetSucursal.NewRow
            NewRow.Item("Lin") = NFila

            ' Rows.Add appends at the end, so Rows(NFila - 1) below addresses the row just added,
            ' and each field is set through that index.
            detReposicionDetSucursal.Rows.Add(NewRow)

            detReposicionDetSucursal.Rows(NFila - 1).Item("Codigo") = TextBox6.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("CodProducto") = TextBox6.Tag
            detReposicionDetSucursal.Rows(NFila - 1).Item("Descripcion") = TextBox7.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("VentaTotal") = TxtMoneda17.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("StockCadena") = TxtMoneda7.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("PromVenta") = TxtMoneda10.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("TotalPedido") = TxtMoneda5.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("StockDias") = TxtMoneda11.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("Transferible") = TxtMoneda16.Text
            detReposicionDetSucursal.Rows(NFila - 1).Item("CodSucursal") = TextBox15.Tag
            detReposicionDetSucursal.Rows(NFila - 1).Item("NumSucursal") = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox15.Tag, Principal.EmpCodigo)
            detReposicionDetSucursal.Rows(NFila - 1).Item("DesSucursal") = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox15.Tag, Principal.EmpCodigo)
            detReposicionDetSucursal.Rows(NFila - 1).Item("ManejaVenc") = TextBox14.Text

            ' An insert leaves no edited row behind, so both modification markers are reset.
            LineaModificada = Nothing
            EstadoDetalleModificado = Nothing
        End If

        ' Runs after both the update and the insert path, so the footer always reflects the table
        ' after this change.
        MakeTotalesDetSucursal()
    End Sub
#End Region

#Region "Carga del dataset detReposicionDetSucursalVenc"
    ''' <summary>
    ''' Always appends one row per lot and expiry date and has no update path. The quantity comes
    ''' from the parameter instead of TxtMoneda3, so one product can be split across several rows.
    ''' This table numbers its rows in a column named "Linea", not "Lin", and the method does not
    ''' refresh any total.
    ''' </summary>
    Private Sub MakeDataSetDetSucursalVenc(ByVal cantidadPedidoVenc As Decimal, ByVal fechaVctoVenc As String, ByVal loteVenc As String)

        Dim NFila As Integer
        Dim NewRow As DataRow
        NFila = detReposicionDetSucursalVenc.Rows.Count + 1

        NewRow = detReposicionDetSucursalVenc.NewRow
        NewRow.Item("Linea") = NFila

        detReposicionDetSucursalVenc.Rows.Add(NewRow)

        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("Codigo") = TextBox6.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("CodProducto") = TextBox6.Tag
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("Descripcion") = TextBox7.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("Cantidad") = cantidadPedidoVenc
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("CostoUltimo") = TxtMoneda4.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("CostoPromedio") = TxtMoneda8.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("VentaTotal") = TxtMoneda17.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("StockCadena") = TxtMoneda7.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("PromVenta") = TxtMoneda10.Text
        ' The line subtotal is computed here instead of being read from a control: 12 units at a
        ' last cost of 3.50 gives 42. CDbl parses TxtMoneda4 with the current culture, and an
        ' empty or non-numeric text throws InvalidCastException before the row is complete.
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("TotalPedido") = Convert.ToDouble(cantidadPedidoVenc) * CDbl(TxtMoneda4.Text)
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("StockDias") = TxtMoneda11.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("Transferible") = TxtMoneda16.Text
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("CodSucursal") = TextBox15.Tag
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("NumSucursal") = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox15.Tag, Principal.EmpCodigo)
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("DesSucursal") = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox15.Tag, Principal.EmpCodigo)
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("FechaVcto") = fechaVctoVenc
        detReposicionDetSucursalVenc.Rows(NFila - 1).Item("Lote") = loteVenc

        ' Only the modification markers are cleared; Linea and EstadoDetalle are left as they
        ' were.
        LineaModificada = Nothing
        EstadoDetalleModificado = Nothing

    End Sub
#End Region

#Region "Carga de los totales de la grilla de DetSucursal"
    ''' <summary>
    ''' Sums TotalPedido over every row of detReposicionDetSucursal and shows the result in
    ''' TxtMoneda14. The accumulator named CodProd holds that running sum. Each cell is converted
    ''' implicitly to Decimal, so rows of 100 and 250.5 give 350.5, an empty table gives 0, and a
    ''' DBNull cell throws InvalidCastException.
    ''' </summary>
    Private Sub MakeTotalesDetSucursal()

        Dim FilaTot As Int32
        Dim CodProd As Decimal
        Dim TotalPedidoTot As Decimal
        CodProd = 0

        For FilaTot = 1 To detReposicionDetSucursal.Rows.Count
            TotalPedidoTot = detReposicionDetSucursal.Rows(FilaTot - 1).Item("TotalPedido")
            CodProd = CodProd + TotalPedidoTot
        Next

        ' The total is written as text first, then passed to the control's TextoSQL.
        TxtMoneda14.Text = CodProd
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)

    End Sub
#End Region
#End Region
#Region "Declaracion de las funciones para las grillas positivo"

#Region "Definicion de los datasets y forzado de los datos el detPos"

    ''' <summary>
    ''' Creates a new, empty detReposicionPos and replaces whatever table the field held before, so
    ''' any earlier rows are dropped. Lin and CodProducto are Long and Eliminar is Boolean; every
    ''' amount column is String, so code that sums or compares them must convert the text first.
    ''' </summary>
    Private Sub MakeTablePositivo()
        detReposicionPos = New DataTable("detReposicionPos")
        Dim NLinea As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim CostoUltimo As New DataColumn("CostoUltimo", GetType(String))
        Dim CostoPromedio As New DataColumn("CostoPromedio", GetType(String))
        Dim VentaTotal As New DataColumn("VentaTotal", GetType(String))
        Dim StockCadena As New DataColumn("StockCadena", GetType(String))
        Dim PromVenta As New DataColumn("PromVenta", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim TotalPedido As New DataColumn("TotalPedido", GetType(String))
        Dim Eliminar As New DataColumn("Eliminar", GetType(Boolean))
        Dim StockDias As New DataColumn("StockDias", GetType(String))
        Dim ManejaVenc As New DataColumn("ManejaVenc", GetType(String))

        ' The order of the Add calls fixes column positions: Descripcion becomes the second
        ' column, ahead of CodProducto and Codigo. Access by column name elsewhere is unaffected.
        detReposicionPos.Columns.Add(NLinea)
        detReposicionPos.Columns.Add(Descripcion)
        detReposicionPos.Columns.Add(CodProducto)
        detReposicionPos.Columns.Add(Codigo)
        detReposicionPos.Columns.Add(CostoUltimo)
        detReposicionPos.Columns.Add(CostoPromedio)
        detReposicionPos.Columns.Add(VentaTotal)
        detReposicionPos.Columns.Add(StockCadena)
        detReposicionPos.Columns.Add(PromVenta)
        detReposicionPos.Columns.Add(Cantidad)
        detReposicionPos.Columns.Add(TotalPedido)
        detReposicionPos.Columns.Add(Eliminar)
        detReposicionPos.Columns.Add(StockDias)
        detReposicionPos.Columns.Add(ManejaVenc)

    End Sub
    ''' <summary>
    ''' Uses the same insert and update protocol as MakeDataSetDetSucursal, but on detReposicionPos,
    ''' with no branch columns and with the Eliminar flag from _Elim. The sources differ from the
    ''' branch table: VentaTotal comes from TxtMoneda7 and StockCadena from TxtMoneda13, whereas the
    ''' branch table takes them from TxtMoneda17 and TxtMoneda7.
    ''' </summary>
    Private Sub MakeDataSetPositivo()
        If EstadoDetalle = 2 Then
            'ACTUALIZACION DE UN ITEM
            detReposicionPos.Rows(Me.Linea - 1).Item("CodProducto") = TextBox6.Tag
            detReposicionPos.Rows(Me.Linea - 1).Item("Codigo") = TextBox6.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("Descripcion") = TextBox7.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("VentaTotal") = TxtMoneda7.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("StockCadena") = TxtMoneda13.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("PromVenta") = TxtMoneda10.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("TotalPedido") = TxtMoneda5.Text
            ' _Elim is stored in the Boolean Eliminar column, so it must convert to Boolean or the
            ' assignment throws.
            detReposicionPos.Rows(Me.Linea - 1).Item("Eliminar") = _Elim
            detReposicionPos.Rows(Me.Linea - 1).Item("StockDias") = TxtMoneda11.Text
            detReposicionPos.Rows(Me.Linea - 1).Item("ManejaVenc") = TextBox14.Text
            LineaModificada = Me.Linea
            EstadoDetalleModificado = 2
            Me.Linea = Nothing
            EstadoDetalle = Nothing
        Else
            'INSERCION DE UN ITEM
            Dim NFila As Integer
            Dim NewRow As DataRow
            NFila = detReposicionPos.Rows.Count + 1

            NewRow = detReposicionPos.NewRow
            ' Lin matches the row's position only while earlier rows still carry consecutive
            ' numbers.
            NewRow.Item("Lin") = NFila

            detReposicionPos.Rows.Add(NewRow)

            detReposicionPos.Rows(NFila - 1).Item("Codigo") = TextBox6.Text
            detReposicionPos.Rows(NFila - 1).Item("CodProducto") = TextBox6.Tag
            detReposicionPos.Rows(NFila - 1).Item("Descripcion") = TextBox7.Text
            detReposicionPos.Rows(NFila - 1).Item("Cantidad") = TxtMoneda3.Text
            detReposicionPos.Rows(NFila - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detReposicionPos.Rows(NFila - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detReposicionPos.Rows(NFila - 1).Item("VentaTotal") = TxtMoneda7.Text
            detReposicionPos.Rows(NFila - 1).Item("StockCadena") = TxtMoneda13.Text
            detReposicionPos.Rows(NFila - 1).Item("PromVenta") = TxtMoneda10.Text
            detReposicionPos.Rows(NFila - 1).Item("TotalPedido") = TxtMoneda5.Text
            detReposicionPos.Rows(NFila - 1).Item("Eliminar") = _Elim
            detReposicionPos.Rows(NFila - 1).Item("StockDias") = TxtMoneda11.Text
            detReposicionPos.Rows(NFila - 1).Item("ManejaVenc") = TextBox14.Text
            LineaModificada = Nothing
            EstadoDetalleModificado = Nothing
        End If
        ' Refreshes the positivo total after both paths, in the same way MakeTotalesDetSucursal
        ' does for the branch table.
        MakeTotalesPositivo()
    End Sub
#End Region

#Region "Declaraciones de la grilla de vencimientos por sucursal"

    ''' <summary>
    ''' Builds the column layout for dgSucVenc and installs it as the grid's only table style.
    ''' Columns appear in the order they are added. Table columns without a style here, such as
    ''' CodProducto and CodSucursal, are not displayed.
    ''' </summary>
    Private Sub MakeDataStyleDetSucursalVenc()
        Dim GridDetSucVenc As New DataGridTableStyle
        Dim Columnas As New DataGridTextBoxColumn
        Dim ColumnsBool As New DataGridBoolColumn

        ' A DataGrid applies a table style only when its MappingName equals the TableName of the
        ' bound DataTable, so this must match exactly or the grid falls back to default columns.
        GridDetSucVenc.MappingName = "detReposicionDetSucursalVenc"
        GridDetSucVenc.AlternatingBackColor = Color.LightGray
        GridDetSucVenc.AllowSorting = False

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        ColumnsBool = New DataGridBoolColumn


        ' The lot/expiry table numbers its rows in "Linea", so the style maps that name and not
        ' "Lin".
        Columnas.MappingName = "Linea"
        Columnas.HeaderText = "Nº"
        Columnas.Width = 40
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Codigo"
        Columnas.HeaderText = "Codigo"
        Columnas.Width = 90
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Descripcion"
        Columnas.HeaderText = "Producto"
        Columnas.Width = 200

        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Cantidad"
        Columnas.HeaderText = "Cant. Ped."
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "VentaTotal"
        Columnas.HeaderText = "Cant. Vendida"
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "NumSucursal"
        Columnas.HeaderText = "Sucursal"
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "DesSucursal"
        Columnas.HeaderText = "Des. Sucursal"
        Columnas.Width = 100
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "PromVenta"
        Columnas.HeaderText = "Prom. Venta"
        Columnas.Width = 70

        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "StockCadena"
        Columnas.HeaderText = "Stk. Cadena"
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "StockDias"
        Columnas.HeaderText = "Stk. Dias"
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "CostoUltimo"
        Columnas.HeaderText = "Costo Ult."
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "CostoPromedio"
        Columnas.HeaderText = "Costo Prom."
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        ' In this grid each Sub.Total is one lot row's quantity times last cost, as computed in
        ' MakeDataSetDetSucursalVenc.
        Columnas.MappingName = "TotalPedido"
        Columnas.HeaderText = "Sub.Total"
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        ' The delete flag is shown as a centred check box marked read-only, so it cannot be ticked
        ' from the grid.
        ColumnsBool = New DataGridBoolColumn
        ColumnsBool.MappingName = "Eliminar"
        ColumnsBool.HeaderText = "Eliminar"
        ColumnsBool.Width = 70
        ColumnsBool.Alignment = HorizontalAlignment.Center
        ColumnsBool.ReadOnly = True
        GridDetSucVenc.GridColumnStyles.Add(ColumnsBool)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Transferible"
        Columnas.HeaderText = "Transferible"
        Columnas.Width = 75
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "FechaVcto"
        Columnas.HeaderText = "Vencimiento"
        Columnas.Width = 75
        GridDetSucVenc.GridColumnStyles.Add(Columnas)

        'Define columnas para los ingresos de los campos 
        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Lote"
        Columnas.HeaderText = "Lote"
        Columnas.Width = 70
        GridDetSucVenc.GridColumnStyles.Add(Columnas)


        GridDetSucVenc.SelectionBackColor = Color.PaleGreen
        ' The whole grid is read-only, so rows change only through the entry controls and the
        ' MakeDataSet routines.
        dgSucVenc.ReadOnly = True
        ' The collection is cleared before adding because it rejects a second style with the same
        ' MappingName with an ArgumentException, which would otherwise happen if this method ran
        ' twice.
        dgSucVenc.TableStyles.Clear()
        dgSucVenc.TableStyles.Add(GridDetSucVenc)

    End Sub
#End Region

#End Region

#Region " Windows Form Designer generated code "
#End Region

End Class
End Namespace
