' Keeps the line items of a merchandise delivery in three DataTables held by myDataSet and shows
' each one in its own read-only DataGrid. agregarDetalle checks the entry boxes. MakeDataSet then
' writes them either as a new row or over the row that CargarLinea loaded, and MakeDataStyle
' rebinds dgDetalle. detEntrega and detEntregaDetVentas are filled side by side at the same row
' index, so both must keep the same row count and order. The form fields EstadoDetalle and Linea
' carry the edit state: CargarLinea sets EstadoDetalle to 2, and the next MakeDataSet uses that
' state and resets it. CargarLinea1 and CargarLinea2 copy rows from the other two tables back into
' their own boxes.
Option Compare Text
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Double
Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the detail entry boxes into detEntrega and mirrors them into detEntregaDetVentas.
    ''' When EstadoDetalle is 2 it overwrites row Linea - 1 in both tables; otherwise it appends a
    ''' new row to each. Linea is 1-based, so Linea 3 updates index 2.
    ''' </summary>
    Private Sub MakeDataSet()

        ' A DataTable can belong to only one DataSet, and table names must be unique within it, so
        ' the table is added only on the first call and reused afterwards.
        If myDataSet.Tables.Contains("detEntrega") = False Then
            myDataSet.Tables.Add(detEntrega)
        End If

        If myDataSet.Tables.Contains("detEntregaDetVentas") = False Then
            myDataSet.Tables.Add(detEntregaDetVentas)
        End If
        'Declaración de Variables
        Dim valor As String
        Dim ua As Decimal


        ' Edit mode, entered by CargarLinea. Linea must still point at the row that was loaded,
        ' because the same index is written in both tables.
        If EstadoDetalle = 2 Then ' se cambia el valores
            detEntrega.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detEntrega.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detEntrega.Rows(Linea - 1)("CantidadVentas") = TxtMoneda3.Text
            detEntrega.Rows(Linea - 1)("Pendientes") = cantPendiente

            ' Running total of the quantity already delivered plus this delivery. For example,
            ' cantEntregada 5 and cantEntrega 3 store 8, while CantidadAEntregar keeps only the 3.
            detEntrega.Rows(Linea - 1)("CantidadEntregada") = cantEntregada + cantEntrega

            detEntrega.Rows(Linea - 1)("CantidadAEntregar") = cantEntrega
            detEntrega.Rows(Linea - 1)("Sucursal") = TextBox8.Text
            detEntrega.Rows(Linea - 1)("CodEntrega") = TextBox12.Text 'clave Foranea
            detEntrega.Rows(Linea - 1)("Eliminado") = 0
            ' The product code stored here is whatever sentFuncion.Validar_Tabla returns for the
            ' text in TextBox9, not the text itself.
            detEntrega.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detEntrega.Rows(Linea - 1)("TotalEntrega") = cantEntregada
            detEntrega.Rows(Linea - 1)("CostoUltimo") = TxtMoneda11.Text
            detEntrega.Rows(Linea - 1)("CostoPromedio") = TxtMoneda12.Text

            ' Most values in the second table are copied from the detEntrega row just written, so
            ' this block must stay after it. Sucursal is taken from TextBox8 directly.
            detEntregaDetVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detEntregaDetVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detEntregaDetVentas.Rows(Linea - 1)("CantidadVentas") = detEntrega.Rows(Linea - 1)("CantidadVentas")
            detEntregaDetVentas.Rows(Linea - 1)("CantidadEntregada") = detEntrega.Rows(Linea - 1)("CantidadEntregada")
            detEntregaDetVentas.Rows(Linea - 1)("Sucursal") = TextBox8.Text
            detEntregaDetVentas.Rows(Linea - 1)("CodEntrega") = detEntrega.Rows(Linea - 1)("CodEntrega")
            detEntregaDetVentas.Rows(Linea - 1)("Eliminado") = 0
            detEntregaDetVentas.Rows(Linea - 1)("CodProducto") = detEntrega.Rows(Linea - 1)("CodProducto")
            detEntregaDetVentas.Rows(Linea - 1)("TotalEntrega") = detEntrega.Rows(Linea - 1)("TotalEntrega")
            detEntregaDetVentas.Rows(Linea - 1)("Pendientes") = detEntrega.Rows(Linea - 1)("Pendientes")

            ' Leaving edit mode here makes the next MakeDataSet append a row instead of
            ' overwriting the same one again.
            Linea = 0
            EstadoDetalle = 0

        Else


            ' tnl is the 1-based line number of the new row. Rows.Add appends at the end, so the
            ' row's index is tnl - 1: with 3 rows, tnl is 4 and the row lands at index 3. The same
            ' index is used in detEntregaDetVentas, which relies on both tables holding the same
            ' number of rows.
            Dim tnl As Integer = detEntrega.Rows.Count + 1
            Dim DataRow1 As System.Data.DataRow
            DataRow1 = detEntrega.NewRow()

            Dim DataRowVenta As System.Data.DataRow
            ' The sales-detail row is created now but added only after the detEntrega row is
            ' filled, because its values are copied from that row.
            DataRowVenta = detEntregaDetVentas.NewRow()
            '-----
            DataRow1("Lin") = tnl
            '-----

            detEntrega.Rows.Add(DataRow1)

            'valores
            detEntrega.Rows(tnl - 1)("Codigo") = TextBox9.Text
            detEntrega.Rows(tnl - 1)("Descripcion") = TextBox10.Text
            detEntrega.Rows(tnl - 1)("CantidadVentas") = TxtMoneda3.Text
            detEntrega.Rows(tnl - 1)("CantidadEntregada") = TxtMoneda2.Text
            detEntrega.Rows(tnl - 1)("CantidadAEntregar") = TxtMoneda13.Text

            ' Falls back from TextBox8 to TextBox37 and then to TextBox17. For example, if
            ' TextBox8 and TextBox37 are both empty, TextBox17 is stored.
            If TextBox8.Text = "" Then
                If TextBox37.Text = "" Then
                    detEntrega.Rows(tnl - 1)("Sucursal") = TextBox17.Text
                Else
                    detEntrega.Rows(tnl - 1)("Sucursal") = TextBox37.Text
                End If

            Else
                detEntrega.Rows(tnl - 1)("Sucursal") = TextBox8.Text
            End If

            detEntrega.Rows(tnl - 1)("CodEntrega") = TextBox12.Text 'clave Foranea
            detEntrega.Rows(tnl - 1)("Eliminado") = 0
            detEntrega.Rows(tnl - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            ' The total returned by Producto_TotalEnt goes through TxtMoneda1 before reaching the
            ' row, so TotalEntrega holds the box's text.
            valor = sentEntregaMercaderia.Producto_TotalEnt(TextBox1.Text, detEntrega.Rows(tnl - 1)("CodProducto"), Principal.EmpCodigo)
            ' Dots are turned into commas, so a returned "12.5" is shown as "12,5" before it is
            ' written into the row.
            Me.TxtMoneda1.Text = valor.Replace(".", ",")
            detEntrega.Rows(tnl - 1)("TotalEntrega") = TxtMoneda1.Text
            detEntrega.Rows(tnl - 1)("Pendientes") = TxtMoneda4.Text
            detEntrega.Rows(tnl - 1)("CostoUltimo") = TxtMoneda11.Text
            detEntrega.Rows(tnl - 1)("CostoPromedio") = TxtMoneda12.Text

            'Tercer Grid Detalle de Ventas
            '- DETALLE DE ENTREGA DE MERCADERIA DETALLADO POR LAS VENTAS -

            DataRowVenta("Ven") = tnl
            '-----

            detEntregaDetVentas.Rows.Add(DataRowVenta)

            'valores

            detEntregaDetVentas.Rows(tnl - 1)("Codigo") = TextBox9.Text
            detEntregaDetVentas.Rows(tnl - 1)("Descripcion") = TextBox10.Text
            detEntregaDetVentas.Rows(tnl - 1)("CantidadVentas") = detEntrega.Rows(tnl - 1)("CantidadVentas")
            detEntregaDetVentas.Rows(tnl - 1)("CantidadEntregada") = detEntrega.Rows(tnl - 1)("CantidadEntregada")
            detEntregaDetVentas.Rows(tnl - 1)("Sucursal") = TextBox8.Text
            detEntregaDetVentas.Rows(tnl - 1)("CodEntrega") = detEntrega.Rows(tnl - 1)("CodEntrega")
            detEntregaDetVentas.Rows(tnl - 1)("Eliminado") = 0
            ' CodProducto is looked up again through Validar_Tabla here rather than copied from
            ' the detEntrega row.
            detEntregaDetVentas.Rows(tnl - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True) 'clave Foranea
            detEntregaDetVentas.Rows(tnl - 1)("TotalEntrega") = detEntrega.Rows(tnl - 1)("TotalEntrega")
            detEntregaDetVentas.Rows(tnl - 1)("Pendientes") = detEntrega.Rows(tnl - 1)("Pendientes")

        End If

    End Sub



    ''' <summary>
    ''' Appends one row to DetEntregaVentas from the delivery entry boxes. CodSucursal comes from
    ''' TextBox27.Tag and DesSucursal from its text; CargarLinea2 later reads these back the other
    ''' way round.
    ''' </summary>
    Private Sub MakeDataSetDetVenta()

        If myDataSet.Tables.Contains("DetEntregaVentas") = False Then
            myDataSet.Tables.Add(DetEntregaVentas)
        End If

        ' Rows are only appended here: CargarDetalleVenta refills a new DetEntregaVentas from the
        ' database, so the edit state of dgDetalle (EstadoDetalle, Linea) is neither used nor cleared.
        Dim tnl As Integer = DetEntregaVentas.Rows.Count + 1
        Dim DataRow2 As System.Data.DataRow
        DataRow2 = DetEntregaVentas.NewRow()
        ' Ent is the 1-based line number shown in the narrow first column of dgDetEntregas,
        ' numbered the same way as Lin in detEntrega.
        DataRow2("Ent") = tnl


        DetEntregaVentas.Rows.Add(DataRow2)

        'valores
        DetEntregaVentas.Rows(tnl - 1)("CodEntrega") = TextBox28.Text 'clave Foranea
        DetEntregaVentas.Rows(tnl - 1)("CodSucursal") = TextBox27.Tag
        DetEntregaVentas.Rows(tnl - 1)("DesSucursal") = TextBox27.Text
        DetEntregaVentas.Rows(tnl - 1)("FechaEntrega") = TextBox26.Text
        DetEntregaVentas.Rows(tnl - 1)("CantidadEntregada") = TxtMoneda9.Text
        DetEntregaVentas.Rows(tnl - 1)("NumRemision") = TextBox34.Text
        DetEntregaVentas.Rows(tnl - 1)("NumReparto") = TextBox36.Text

    End Sub


    ''' <summary>
    ''' Builds the column layout for dgDetalle. A DataGridTableStyle applies only to the table whose
    ''' name equals its MappingName. Once it applies, only the listed columns are shown, so
    ''' CodEntrega, Eliminado, CodProducto, TotalEntrega and the two cost columns stay hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        ' La tabla de detalle for ser limpiada y asignada a la grilla acá ! '

        Dim myGridTableStyle As New DataGridTableStyle()
        myGridTableStyle.MappingName = "detEntrega"
        myGridTableStyle.AlternatingBackColor = Color.LightGray

        ' Define the first columns.
        Dim myTextColumnLin As New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Lin"
        ' The line-number column has an empty header and is kept narrow; it only shows Lin.
        myTextColumnLin.HeaderText = ""
        myTextColumnLin.Width = 20


        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)
        '-----

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Codigo"
        myTextColumnLin.HeaderText = "Codigo"
        myTextColumnLin.Width = 92

        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)
        '------------

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Descripcion"
        myTextColumnLin.HeaderText = "Descripción"
        myTextColumnLin.Width = 213


        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "CantidadVentas"
        myTextColumnLin.HeaderText = "Cant.Venta"
        myTextColumnLin.Alignment = HorizontalAlignment.Right
        myTextColumnLin.Width = 75

        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "CantidadEntregada"
        myTextColumnLin.HeaderText = "Cant.Entregada"
        myTextColumnLin.Alignment = HorizontalAlignment.Right
        myTextColumnLin.Width = 75


        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Pendientes"
        myTextColumnLin.HeaderText = "Pendientes"
        myTextColumnLin.Width = 75
        myTextColumnLin.Alignment = HorizontalAlignment.Right


        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "CantidadAEntregar"
        myTextColumnLin.HeaderText = "Cant.Entregar"
        myTextColumnLin.Width = 75
        myTextColumnLin.Alignment = HorizontalAlignment.Right

        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)



        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Sucursal"
        myTextColumnLin.HeaderText = "Sucursal"
        myTextColumnLin.Width = 60

        myGridTableStyle.GridColumnStyles.Add(myTextColumnLin)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        ' Add the new GridTableStyle to the GridTableStylesCollection of the DataGrid.

        dgDetalle.ReadOnly = True
        ' Clearing first is needed because agregarDetalle calls this method every time, and the
        ' styles collection rejects a second style with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myGridTableStyle)

    End Sub

    ''' <summary>
    ''' Same pattern for dgDetEntregas, bound to DetEntregaVentas. CodEntrega and CodSucursal are
    ''' not listed, so they are hidden while DesSucursal is shown.
    ''' </summary>
    Private Sub MakeDataStyleDetEntrega()
        ' La tabla de detalle for ser limpiada y asignada a la grilla acá ! '

        Dim myGridTableStyle_1 As New DataGridTableStyle()
        myGridTableStyle_1.MappingName = "DetEntregaVentas"
        myGridTableStyle_1.AlternatingBackColor = Color.LightGray

        Dim myTextColumnLin As New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Ent"
        myTextColumnLin.HeaderText = ""
        myTextColumnLin.Width = 20

        myGridTableStyle_1.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "DesSucursal"
        myTextColumnLin.HeaderText = "Sucursal"
        myTextColumnLin.Width = 100
        myGridTableStyle_1.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "NumRemision"
        myTextColumnLin.HeaderText = "Remision"
        myTextColumnLin.Width = 105

        myGridTableStyle_1.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "FechaEntrega"
        myTextColumnLin.HeaderText = "Fecha"
        myTextColumnLin.Width = 98

        myGridTableStyle_1.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "CantidadEntregada"
        myTextColumnLin.HeaderText = "Cant.Entregada"
        myTextColumnLin.Width = 110
        myTextColumnLin.Alignment = HorizontalAlignment.Right

        myGridTableStyle_1.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "NumReparto"
        myTextColumnLin.HeaderText = "NºReparto"
        myTextColumnLin.Width = 97
        myTextColumnLin.Alignment = HorizontalAlignment.Right

        myGridTableStyle_1.GridColumnStyles.Add(myTextColumnLin)
        myGridTableStyle_1.SelectionBackColor = Color.PaleGreen

        dgDetEntregas.ReadOnly = True
        ' Cleared before adding for the same reason as in MakeDataStyle: a repeated MappingName in
        ' the collection is not accepted.
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.TableStyles.Add(myGridTableStyle_1)


    End Sub

    ''' <summary>
    ''' Layout for dgDetVentas over detEntregaDetVentas. CodEntrega, Eliminado, CodProducto and
    ''' TotalEntrega are not listed and so are not shown.
    ''' </summary>
    Private Sub MakeDataStyleDetVentas()

        ' La tabla de detalle for ser limpiada y asignada a la grilla acá ! '

        Dim myGridTableStyle_2 As New DataGridTableStyle()
        myGridTableStyle_2.MappingName = "detEntregaDetVentas"
        myGridTableStyle_2.AlternatingBackColor = Color.LightGray


        Dim myTextColumnLin As New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Ven"
        myTextColumnLin.HeaderText = ""
        myTextColumnLin.Width = 20


        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)
        '-----

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Codigo"
        myTextColumnLin.HeaderText = "Codigo"
        myTextColumnLin.Width = 90

        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)
        '------------

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Descripcion"
        myTextColumnLin.HeaderText = "Descripción"
        myTextColumnLin.Width = 150


        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "CantidadVentas"
        myTextColumnLin.HeaderText = "Cant.Venta"
        myTextColumnLin.Width = 90
        myTextColumnLin.Alignment = HorizontalAlignment.Right

        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "CantidadEntregada"
        myTextColumnLin.HeaderText = "Cant.Entregada"
        myTextColumnLin.Width = 90
        myTextColumnLin.Alignment = HorizontalAlignment.Right

        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)


        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Pendientes"
        myTextColumnLin.HeaderText = "Pendientes"
        myTextColumnLin.Width = 90
        myTextColumnLin.Alignment = HorizontalAlignment.Right
        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)

        myTextColumnLin = New DataGridTextBoxColumn()

        myTextColumnLin.MappingName = "Sucursal"
        myTextColumnLin.HeaderText = "Sucursal"
        myTextColumnLin.Width = 130

        myGridTableStyle_2.GridColumnStyles.Add(myTextColumnLin)


        myGridTableStyle_2.SelectionBackColor = Color.PaleGreen


        dgDetVentas.ReadOnly = True
        dgDetVentas.TableStyles.Clear()
        dgDetVentas.TableStyles.Add(myGridTableStyle_2)

    End Sub

    ''' <summary>
    ''' Prepares the entry area for a new line by resetting it through limpiarDetalle and placing
    ''' focus on TxtMoneda13, whose text becomes CantidadAEntregar when a new row is added.
    ''' </summary>
    Public Sub agregarNuevoDetalle()

        Me.limpiarDetalle()
        TxtMoneda13.Focus()

    End Sub

    ''' <summary>
    ''' Copies detEntrega row Linea - 1 back into the entry boxes and sets EstadoDetalle to 2, so
    ''' the next agregarDetalle overwrites this row through MakeDataSet instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        Dim ua As Decimal, ub As Decimal, uc As String
        TextBox9.Text = detEntrega.Rows(Linea - 1)("Codigo")
        ' TextBox9.Tag receives the product code looked up from the barcode text. It is then
        ' passed to Producto_TotalEnt together with TextBox4.Tag.
        TextBox9.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)


        ' DEVULVER EL TOTAL DEL PRODUCTO INGRESADO POR PAR/METRO/JUEGO
        TxtMoneda1.Text = sentEntregaMercaderia.Producto_TotalEnt(TextBox4.Tag, TextBox9.Tag, Principal.EmpCodigo)

        TextBox10.Text = detEntrega.Rows(Linea - 1)("Descripcion")
        ' Each quantity passes through a Decimal before reaching its text box. A DBNull cell
        ' cannot be converted to Decimal, so these columns must hold values.
        ua = detEntrega.Rows(Linea - 1)("CantidadVentas")
        TxtMoneda3.Text = ua
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        ua = detEntrega.Rows(Linea - 1)("Pendientes")


        TxtMoneda4.Text = ua
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        ua = detEntrega.Rows(Linea - 1)("CantidadEntregada")
        TxtMoneda2.Text = ua
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ua = detEntrega.Rows(Linea - 1)("CantidadAEntregar")
        TxtMoneda13.Text = ua
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        ' Upper-case names such as "SUCURSAL" still resolve, because DataColumnCollection falls
        ' back to a case-insensitive name match when there is no exact one.
        TextBox8.Text = detEntrega.Rows(Linea - 1)("SUCURSAL")

        ' aux3 and aux4 keep the TotalEntrega and pending values as they were when the line was
        ' loaded.
        aux3.Text = detEntrega.Rows(Linea - 1)("TOTALENTREGA")
        aux4.Text = TxtMoneda4.Text
        ua = detEntrega.Rows(Linea - 1)("COSTOULTIMO")
        TxtMoneda11.Text = ua
        ua = detEntrega.Rows(Linea - 1)("COSTOPROMEDIO")
        TxtMoneda12.Text = ua

        ' Ubicamos el puntero en el primer campo de texto.
        TxtMoneda13.Focus()
        EstadoDetalle = 2
    End Sub


    ''' <summary>
    ''' Loads detEntregaDetVentas row Linea_1 into the second set of boxes, keeps its TotalEntrega
    ''' in EntTotal and then calls CargarDetalleVenta. EstadoDetalle is not touched, so detEntrega
    ''' does not enter edit mode.
    ''' </summary>
    Private Sub CargarLinea1()
        Dim a As Decimal, b As Decimal
        TextBox25.Text = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("Codigo")

        TextBox25.Tag = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox25.Text, Principal.EmpCodigo, True)

        ' DEVULVER EL TOTAL DEL PRODUCTO INGRESADO POR PAR/METRO/JUEGO
        TxtMoneda8.Text = sentEntregaMercaderia.Producto_TotalEnt(TextBox4.Tag, TextBox25.Tag, Principal.EmpCodigo)

        TextBox24.Text = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("Descripcion")
        a = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("CantidadVentas")
        TxtMoneda7.Text = a
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        a = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("Pendientes")
        TxtMoneda6.Text = a
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        b = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("CantidadEntregada")
        TxtMoneda5.Text = b
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TextBox23.Text = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("Sucursal")

        a = detEntregaDetVentas.Rows(Me.Linea_1 - 1)("TotalEntrega")

        ' EntTotal is assigned before CargarDetalleVenta runs, so that call already sees this
        ' line's total.
        EntTotal = a

        Me.CargarDetalleVenta()

        ' Ubicamos el puntero en el primer campo de texto.
        TxtMoneda6.Focus()
    End Sub

    ''' <summary>
    ''' Loads DetEntregaVentas row Linea_2 into the delivery boxes. The branch name is looked up
    ''' again from CodSucursal instead of being read from DesSucursal.
    ''' </summary>
    Private Sub CargarLinea2()
        Dim ua As Decimal
        Dim a As Decimal
        TextBox28.Text = DetEntregaVentas.Rows(Linea_2 - 1)("CodEntrega")


        TextBox27.Tag = DetEntregaVentas.Rows(Linea_2 - 1)("CodSucursal")


        TextBox27.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox27.Tag, Principal.EmpCodigo, True)


        TextBox26.Text = DetEntregaVentas.Rows(Linea_2 - 1)("FechaEntrega")

        TextBox34.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumRemision")
        TextBox36.Text = DetEntregaVentas.Rows(Linea_2 - 1)("NumReparto")

        ' CantidadEntregada passes through a Decimal before reaching TxtMoneda9, so the cell must
        ' not be DBNull.
        a = DetEntregaVentas.Rows(Linea_2 - 1)("CantidadEntregada")
        TxtMoneda9.Text = a
    End Sub

    ''' <summary>
    ''' Saves the current line. The checks run in this order: branch, product code, delivered
    ''' quantity. Each failed check shows a message, moves focus and returns before any table is
    ''' touched.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox8.Text = "" Then
            Call Mensaje("Debe ingresar la Sucursal")
            TextBox8.Focus()
            Exit Sub
        End If

        If TextBox9.Text = "" Then
            Call Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda2.Text = "" Then

            Call Mensaje("Ingrese la candidad entregada")
            txtFocus.Text = "nolimpia"
            TxtMoneda13.Focus()
            Exit Sub
        End If

        ' If pending is blank, all three quantity boxes are set to 0, and the line is stored with
        ' zero quantities.
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
            TxtMoneda2.Text = 0
            TxtMoneda3.Text = 0
        End If

        ' MakeDataSet runs before the grid is rebound, so the new or edited row is already in the
        ' table when dgDetalle displays it.
        MakeDataSet()
        MakeDataStyle()

        dgDetalle.DataSource = myDataSet.Tables("detEntrega")
        If detEntrega.Rows.Count < 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        ' The entry boxes are reset only after the row has been stored, because MakeDataSet reads
        ' them.
        Me.limpiarDetalle()

        ' Moves the grid cursor to the last row; after a fourth line is added, ultima is 3. In
        ' edit mode the cursor still goes to the last row, not to the row that was edited.
        Dim ultima As Integer
        ultima = detEntrega.Rows.Count - 1
        Dim dc As New DataGridCell(ultima, 0)
        Me.dgDetalle.CurrentCell = dc

    End Sub



End Class
End Namespace
