Option Compare Text
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Xml

Namespace stock
Partial Public Class AnalisisVentas
    Inherits System.Windows.Forms.Form
    Dim sentFuncion As New Funcion.Funcion
    Dim sentfuncion2 As New Funcion.Cadenas
    Dim sentAnalisisVentas As New SentAnalisisVentas.AnalisisVentas
    Dim sentIva As New SentIva.Iva
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim myDataSet = New DataSet("myDataSet")
    Dim myDataSet2 = New DataSet("myDataSet2")
    Dim detAutorizacion As New DataTable("detAutorizacion")

    Dim detPrecio As New DataTable

    Dim CargarFormaPago As Integer
    Dim porcentaje_Iva As Decimal
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim Linea_2 As Integer
    Dim EstadoDetalle As Integer
    Dim EstadoDetalle2 As Integer
    Dim CargarDatos As Boolean = True
    Dim dsRecorrer As New DataSet
    Dim dsMoverAutorizacion As New DataSet
    Dim dr As SqlDataReader
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
    Dim TablesAlreadyAdded As Boolean
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim tipoPrecio As Integer = 1
    Dim precioventalista As Decimal
    Dim VencimientoFactura As Integer
    Dim PorcientoDescuento As Decimal
    Dim LimiteCredito As Decimal
    Dim totalsaldo As Decimal
    Dim ModificaPrecio As Integer
    Dim StockNegativo As Integer
    Dim fechaPV As String
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim numero As String
    Dim Estado As Integer
    Dim frecuencia As Decimal
    Dim madre As String
    Dim madretabla As String
    Dim detAutorizacion2 As New DataTable
    Dim ultimafila As Integer
    Dim m As Integer
    Dim con As Integer
    Dim ban As Integer
    Dim txtPrecio As New TxtMoneda.TxtMoneda

    Dim codcompro As Long
    Dim numcompro As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

#Region " Clases Usuales "
    ' Funcion para el Control de Teclas en turno
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoLetra1 As Single = TAMANO1 + 0.25
        Dim TamanoLetra2 As Single = TAMANO2 + 0.25
        Dim TamanoLetra3 As Single = TAMANO3 + 0.25
        Dim TamanoLetra4 As Single = TAMANO4 + 0.25

        Dim c As Control
        For Each c In elControl.Controls
            AddHandler c.KeyPress, AddressOf Me.Salir
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" _
                            Or c.GetType.Name = "ComboBox" Or c.GetType.Name = "TxtMoneda" Or c.GetType.Name = "DataGrid" _
                            Or c.GetType.Name = "GroupBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, _
                 System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "Panel" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, _
                 System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If c.GetType.Name = "CheckBox" Or c.GetType.Name = "FlatCheckBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, _
                 System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If c.GetType.Name = "Button" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra3, _
                 System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next c
    End Sub
    ' Funcion para el Control de Teclas en turno
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        '--27: Salir (ALT + F4 )
        If KeyAscii = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = Me.Text
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ' Funcion para el Cambio de Colores
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brBrush As Brush
        Try
            brBrush = New LinearGradientBrush(ClientRectangle, _
               TopLeftColor.Color, _
               BottomRightColor.Color, _
               LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brBrush, ClientRectangle)
        Catch

        Finally
            If Not (brBrush Is Nothing) Then
                brBrush.Dispose()
            End If
        End Try

    End Sub
    Public Sub limpiar()
        TextBox17.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda26.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detAutorizacion.Rows.Clear()
        TextBox8.Text = 0
        Estado = 0
        Label19.Text = ""
        Label20.Text = ""
        Label31.Text = ""
        Label7.Text = ""
        Label5.Text = ""
        Label11.Text = ""
        Label13.Text = ""


    End Sub

#End Region

#Region "Limpiar databind"

    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
    End Sub

    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label7.DataBindings.Clear()

    End Sub
#End Region

#Region "Textos de interface"
    Private Sub Texto()
        Label1.Text = "Cliente"
        Label2.Text = "Tipo"
        Label3.Text = "Nro."
        Label4.Text = "Fecha"
        Label18.Text = "Total Factura"
        Label9.Text = "Total Costo Promedio"
        Label10.Text = "Porcentaje de Utilidad"
        Label11.Text = "Tipo Cambio"
        Label15.Text = "Sub Total"
        Label16.Text = "Total Descuento"
        Label33.Text = "Total Cantidad"
        Label14.Text = "Sub Total"
        Label17.Text = "Total Iva"

        Label22.Text = "Usuario"
        Label23.Text = "Fecha"
        Label8.Text = "Utilidad"


        GroupBox2.Text = "Cotizado en :"
        Label32.Text = "Sucursal"
        GroupBox6.Text = "Tipo Cambio"
        GroupBox8.Text = "Modalidad"


        Label12.Text = " Porcentaje Descuento"
        TxtMoneda4.ReadOnly = True
        TextBox12.ReadOnly = True
        TextBox11.ReadOnly = True

        TextBox1.Visible = False 'codpresupuesto
        TextBox8.Visible = False 'Estado
        TextBox13.Visible = False
        TextBox6.Visible = False
        TextBox7.Visible = False
        TextBox9.Visible = False
        TextBox10.Visible = False
        TextBox14.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda6.Visible = False
        TxtMoneda7.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda14.Visible = False
        TxtMoneda16.Visible = False
        TxtMoneda17.Visible = False
        TxtMoneda13.Visible = False
        TxtMonedaTmp.Visible = False
        Panel1.Visible = False
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESCANTIDAD
    End Sub
#End Region

#Region " Inicio de Fechas "

    Private Function funFecha() As String
        Dim retfecha As String
        retfecha = Format(Now, "dd")
        retfecha = retfecha & "/" & Format(Now, "MM")
        retfecha = retfecha & "/" & Format(Now, "yyyy")
        Return retfecha
    End Function

#End Region

#Region "Habilitar,Deshabilitar botones"

    Public Sub HabilitarBotones()
        cmdBuscaCod.Visible = True
    End Sub
    Public Sub DeshabilitarBotones()
        cmdBuscaCod.Visible = True
    End Sub

#End Region

#Region "Eventos de formularios"

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox3)
        HabilitarBotones()
        Texto()
        limpiar()
        limpiar_auxiliar()
        CargarDatos = True
        Configuraciones()
        DecimalMoneda()
        TextBox3.Focus()
    End Sub

#End Region

#Region "Metodos de tablas y dataset"
    Private Sub MakeTable()
        detAutorizacion = New DataTable("detAutorizacion")
        Dim LineaComprobante As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim PrecioVentaBruto As New DataColumn("linTprecioventabruto", GetType(String))
        Dim PrecioVentaNeto As New DataColumn("linTprecioventaneto", GetType(String))
        Dim PrecioVentaLista As New DataColumn("Precioventalista", GetType(String))
        Dim CostoPromedio As New DataColumn("Costopromedio", GetType(String))
        Dim CostoPP As New DataColumn("CostoPP", GetType(String))
        Dim PorcenComi As New DataColumn("Porcencomi", GetType(String))
        Dim Utilidad As New DataColumn("Utilidad", GetType(String))
        Dim PorcUtilidad As New DataColumn("PorcUtilidad", GetType(String))


        detAutorizacion.Columns.Add(LineaComprobante)
        detAutorizacion.Columns.Add(Codigo)
        detAutorizacion.Columns.Add(Descripcion)
        detAutorizacion.Columns.Add(Cantidad)
        detAutorizacion.Columns.Add(PrecioVentaBruto)
        detAutorizacion.Columns.Add(PrecioVentaNeto)
        detAutorizacion.Columns.Add(PrecioVentaLista)
        detAutorizacion.Columns.Add(Exenta)
        detAutorizacion.Columns.Add(Gravada)
        detAutorizacion.Columns.Add(Eliminado)
        detAutorizacion.Columns.Add(CodProducto)
        detAutorizacion.Columns.Add(Iva)
        detAutorizacion.Columns.Add(PorIva)
        detAutorizacion.Columns.Add(PorDesc)
        detAutorizacion.Columns.Add(CostoPromedio)
        detAutorizacion.Columns.Add(UltimoCosto)
        detAutorizacion.Columns.Add(Descuento)
        detAutorizacion.Columns.Add(CodMoneda)
        detAutorizacion.Columns.Add(CostoPP)
        detAutorizacion.Columns.Add(PorcenComi)
        detAutorizacion.Columns.Add(PorcUtilidad)
        detAutorizacion.Columns.Add(Utilidad)

    End Sub
    Private Sub MakeDataSet()
        Dim longitud As Integer
        Dim TotalExenta As Decimal = CDec(TxtMoneda19.Text)
        Dim TotalGravada As Decimal = CDec(TxtMoneda18.Text)
        Dim PorDescuento As Decimal = CDec(TxtMoneda5.Text)
        Dim TotalIva As Decimal = CDec(TxtMoneda11.Text)
        Dim TotalDescuento As Decimal = CDec(TxtMoneda10.Text)
        Dim ImporteTotal As Decimal = "0"
        Dim ImporteExento As Decimal = "0"
        Dim Longitud2 As Integer
        Dim Subtotales As Decimal = "0"
        Dim TotalCantidad As Decimal = "0"
        Dim TotalCostoPromedio As Decimal = "0"
        Dim utilidad As Decimal = "0"
        Dim PorcenUtilidad As Decimal = "0"
        Dim PorcenComision As Decimal = "0"
        Dim fila_actual As Integer
        Dim i As Integer
        Dim ExentasxCantidad As Decimal = "0"
        Dim GravadasxCantidad As Decimal = "0"
        Dim IncluidoxCantidad As Decimal = "0"


        If myDataSet.Tables.Contains("detAutorizacion") = False Then

            myDataSet.Tables.Add(detAutorizacion)
        End If
        fila_actual = detAutorizacion.Rows.Count + 1
        Dim firstRow As DataRow = detAutorizacion.NewRow()


        firstRow("Lin") = fila_actual
        detAutorizacion.Rows.Add(firstRow)
        detAutorizacion.Rows(fila_actual - 1)("Codigo") = TextBox6.Text
        detAutorizacion.Rows(fila_actual - 1)("Descripcion") = TextBox7.Text
        detAutorizacion.Rows(fila_actual - 1)("Cantidad") = TxtMoneda8.Text
        detAutorizacion.Rows(fila_actual - 1)("linTprecioventabruto") = TxtMoneda6.Text
        detAutorizacion.Rows(fila_actual - 1)("linTprecioventaneto") = TxtMoneda7.Text

        detAutorizacion.Rows(fila_actual - 1)("Iva") = TotalIva

        detAutorizacion.Rows(fila_actual - 1)("Descuento") = TotalDescuento
        detAutorizacion.Rows(fila_actual - 1)("PorDesc") = PorDescuento
        detAutorizacion.Rows(fila_actual - 1)("CostoPP") = TxtMoneda15.Text
        detAutorizacion.Rows(fila_actual - 1)("Exenta") = TxtMoneda13.Text
        detAutorizacion.Rows(fila_actual - 1)("Gravada") = TxtMoneda14.Text
        detAutorizacion.Rows(fila_actual - 1)("Utilidad") = TxtMoneda16.Text
        detAutorizacion.Rows(fila_actual - 1)("PorcUtilidad") = TxtMoneda17.Text
        Longitud2 = detAutorizacion.Rows.Count
        i = 1
        While (i <= Longitud2)

            ImporteTotal = detAutorizacion.Rows(i - 1)("cantidad")
            TotalCantidad = TotalCantidad + ImporteTotal
            ImporteTotal = detAutorizacion.Rows(i - 1)("CostoPP")
            TotalCostoPromedio = TotalCostoPromedio + ImporteTotal
            ImporteTotal = detAutorizacion.Rows(i - 1)("Utilidad")
            utilidad = utilidad + ImporteTotal
            ImporteTotal = detAutorizacion.Rows(i - 1)("PorcUtilidad")
            PorcenUtilidad = PorcenUtilidad + ImporteTotal
            ImporteTotal = 0
            i = i + 1


        End While

        TxtMoneda26.TextoSQL(TotalCantidad)
        '==total factura
        ImporteTotal = (TotalGravada + TotalExenta) - TotalDescuento
        TxtMoneda12.Text = ImporteTotal
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda9.Text = (TotalGravada + TotalExenta) + TotalIva
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda2.Text = TotalCostoPromedio
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        utilidad = (TotalGravada + TotalExenta) - TotalDescuento - TotalCostoPromedio
        TxtMoneda1.Text = utilidad
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        If ((TotalGravada + TotalExenta) - TotalDescuento) <> 0 Then
            TxtMoneda3.Text = sentFuncion.Ajuste((utilidad * 100 / ((TotalGravada + TotalExenta) - TotalDescuento)), 2)
        Else
            TxtMoneda3.Text = 0
        End If
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)


    End Sub
    Private Sub MakeDataStyle()
        '--------------------ESTILO DE TABLA -------------------------

        Dim TableStyle As New DataGridTableStyle()
        TableStyle.MappingName = "detAutorizacion"
        TableStyle.AlternatingBackColor() = Color.LightGray

        ' Linea Comprobante table style.
        Dim myTextColumn As New DataGridTextBoxColumn()
        myTextColumn.MappingName = "Lin"
        myTextColumn.HeaderText = ""
        myTextColumn.Width = 20
        TableStyle.GridColumnStyles.Add(myTextColumn)

        ' Codigo table style.
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "Codigo"
        myTextColumn.HeaderText = "Código"
        myTextColumn.Width = 60
        TableStyle.GridColumnStyles.Add(myTextColumn)

        ' Descripcion table style.
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "Descripcion"
        myTextColumn.HeaderText = "Descripción"
        myTextColumn.Width = 220
        TableStyle.GridColumnStyles.Add(myTextColumn)

        ' Cantidad table style.
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "Cantidad"
        myTextColumn.HeaderText = "Cantidad"
        myTextColumn.Width = 55
        TableStyle.GridColumnStyles.Add(myTextColumn)

        ' PrecioVentaBruto table style.
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "linTprecioventabruto"
        myTextColumn.HeaderText = "BrutoXcantidad"
        myTextColumn.Width = 70
        TableStyle.GridColumnStyles.Add(myTextColumn)

        ' PrecioVentaNeto table style.
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "linTprecioventaneto"
        myTextColumn.HeaderText = "NetoXcantidad"
        myTextColumn.Width = 70
        TableStyle.GridColumnStyles.Add(myTextColumn)


        ' CostoPP
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "CostoPP"
        myTextColumn.HeaderText = "CostoPPxCantidad"
        myTextColumn.Width = 70
        TableStyle.GridColumnStyles.Add(myTextColumn)

        ' Utilidad
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "Utilidad"
        myTextColumn.HeaderText = "Utilidad"
        myTextColumn.Width = 70
        TableStyle.GridColumnStyles.Add(myTextColumn)

        'PorUtilidad 
        myTextColumn = New DataGridTextBoxColumn
        myTextColumn.MappingName = "PorcUtilidad"
        myTextColumn.HeaderText = "% Utilidad"
        myTextColumn.Width = 70
        TableStyle.GridColumnStyles.Add(myTextColumn)
        TableStyle.SelectionBackColor = Color.PaleGreen
        '--------------------------------------------------
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub

    Public Sub limpiarPanel1()
        GroupBox9.Text = ""
        Label24.Text = ""
        Label24.Tag = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
    End Sub


#End Region

#Region "Movimiento del formulario"

    Public Sub Primero()
        If Panel1.Visible Then
            Exit Sub
        Else
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = 0
            AsignarDataBinds(dsRecorrer)
        End If

    End Sub
    Public Sub Siguiente()
        If Panel1.Visible Then
            Exit Sub
        Else
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position += 1
            AsignarDataBinds(dsRecorrer)
        End If

    End Sub
    Public Sub Anterior()
        If Panel1.Visible Then
            Exit Sub
        Else
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position -= 1
            AsignarDataBinds(dsRecorrer)
        End If

    End Sub
    Public Sub Ultimo()
        If Panel1.Visible Then
            Exit Sub
        Else
            VerificarDatos()
            Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
            AsignarDataBinds(dsRecorrer)
        End If

    End Sub
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            dsRecorrer = sentAnalisisVentas.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(dsRecorrer)
            CargarDatos = False
        End If
    End Sub
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codpresupuesto"))

        dsMoverAutorizacion.Dispose()
        dsMoverAutorizacion.Clear()
        dsMoverAutorizacion = sentAnalisisVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAVENTA"))

        Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
        TxtMoneda4.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))

        Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODVENDEDOR"))
        Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
        TextBox10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALIVA"))
        TxtMoneda19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALEXENTA"))
        TxtMoneda18.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALGRAVADA"))
        TextBox9.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))

        TxtMoneda5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PORCENTAJEDESCUENTO"))



        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()



        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.Text = sentFuncion.AjusteDecimalesString(CDec(TxtMoneda10.Text), canDecimales)
        TxtMoneda11.Text = sentFuncion.AjusteDecimalesString(CDec(TxtMoneda11.Text), canDecimales)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TxtMonedaTmp.TextoSQL(TxtMoneda26.Text)
        Call CargarDetalle()
    End Sub
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()
        dsMoverAutorizacion.Dispose()
        dsMoverAutorizacion.Clear()

        dsMoverAutorizacion = sentAnalisisVentas.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox17.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.FECHAVENTA"))

        Label7.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESMONEDA"))
        TxtMoneda4.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.COTIZACION1"))
        TxtMoneda4.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.COTIZACION2"))

        Label5.DataBindings.Add(New Binding("Tag", dsMoverAutorizacion, "Table.CODVENDEDOR"))
        Label5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.DESVENDEDOR"))

        TextBox8.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.ESTADO"))
        TextBox10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALIVA"))
        TxtMoneda19.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALEXENTA"))
        TxtMoneda18.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TOTALGRAVADA"))
        TextBox9.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.MODALIDADPAGO"))

        TxtMoneda5.DataBindings.Add(New Binding("Text", dsMoverAutorizacion, "Table.PORCENTAJEDESCUENTO"))

        Call DecimalMoneda()

        Call LimpiarDatabinds()
        Call LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.Text = sentFuncion.AjusteDecimalesString(CDec(TxtMoneda10.Text), canDecimales)
        TxtMoneda11.Text = sentFuncion.AjusteDecimalesString(CDec(TxtMoneda11.Text), canDecimales)

        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        TxtMonedaTmp.TextoSQL(TxtMoneda26.Text)
        Call CargarDetalle()

    End Sub
    Private Sub limpiar_auxiliar()

        TextBox6.Text = ""
        TextBox6.Tag = ""
        TextBox7.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda17.Text = ""
        TxtMonedaTmp.Text = ""


    End Sub

#End Region

#Region "Cargar detalle en data_grid"
    Public Sub CargarDetalle()

        Call limpiar_auxiliar()
        myDataSet = New DataSet
        dr = sentAnalisisVentas.drDetalle(Val(TextBox1.Text), EmpCodigo)
        Call MakeTable()
        Dim precioBruto As Decimal
        Dim precioVentaNeto As Decimal
        Dim cantidad As Decimal
        Dim auxPrecioVentaBruto As Decimal
        Dim auxPrecioVentaNeto As Decimal
        Dim cantidad_minuta As Integer
        Dim descripcion As String
        Dim Costopprom As Decimal
        Dim descuento As Decimal = 0
        Dim nrotabla As Long
        Dim respuesta As String
        Dim precioVenta As Decimal
        Dim auxlineaprecioneto As Decimal
        Dim auxlineaprecioneto1 As Decimal
        Dim auxiva As Decimal
        Dim auxCosto As Decimal

        Try
            While dr.Read()
                TextBox6.Text = dr.Item("CODIGOBARRA")
                TextBox7.Text = dr.Item("DESPRODUCTO")
                TxtMoneda8.TextoSQL(dr.Item("CANTIDADVENTA"))
                cantidad = CDec(TxtMoneda8.Text)

                precioBruto = CDec(dr.Item("PRECIOVENTABRUTO"))
                auxPrecioVentaBruto = sentFuncion.Ajuste(precioBruto * cantidad, canDecimales)
                TxtMoneda6.TextoSQL(auxPrecioVentaBruto)

                precioVentaNeto = CDec(dr.Item("PRECIOVENTANETO"))
                auxPrecioVentaNeto = sentFuncion.Ajuste(precioVentaNeto * cantidad, canDecimales)
                TxtMoneda7.TextoSQL(auxPrecioVentaNeto)

                Costopprom = CDec(dr.Item("COSTOPP"))
                auxCosto = sentFuncion.Ajuste(Costopprom * cantidad, canDecimales)
                TxtMoneda15.TextoSQL(auxCosto)

                If dr.Item("iva") > 0 Then
                    TxtMoneda13.Text = 0
                    TxtMoneda14.TextoSQL(auxPrecioVentaBruto)
                Else
                    TxtMoneda13.TextoSQL(auxPrecioVentaBruto)
                    TxtMoneda14.Text = 0
                End If

                auxlineaprecioneto1 = auxPrecioVentaNeto - auxCosto
                TxtMoneda16.Text = auxlineaprecioneto1
                TxtMoneda16.TextoSQL(TxtMoneda16.Text)

                If auxPrecioVentaNeto <> 0 Then
                    TxtMoneda17.TextoSQL((auxPrecioVentaNeto - auxCosto) * 100 / auxPrecioVentaNeto)
                Else
                    TxtMoneda17.TextoSQL("0")
                End If

                TextBox7.Tag = dr.Item("codmoneda")

                MakeDataSet()
                Call limpiar_auxiliar()
            End While

        Finally
            dr.Close()
            Call MakeDataStyle()
            Try
                If detAutorizacion.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.tables("detAutorizacion")
                    Dim ultimafila As Integer = detAutorizacion.Rows.Count - 1
                    Dim MyCurrentFila_2 As New DataGridCell(ultimafila, 0)
                    dgDetalle.CurrentCell = MyCurrentFila_2
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

#End Region

#Region "Controplar las teclas desde el formulario presupuesto"

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down

                TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            '----el enter inicia el proceso de entrada
            TxtMoneda5.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down

                TxtMoneda5.Focus()
        End Select
    End Sub
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            TxtMoneda6.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Label7.Tag, EmpCodigo, True)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda1.txtMonedaDecimales = canDecimales
        TxtMoneda2.txtMonedaDecimales = canDecimales
        TxtMoneda3.txtMonedaDecimales = 2
        TxtMoneda4.txtMonedaDecimales = canDecimales
        TxtMoneda5.txtMonedaDecimales = canDecimales
        TxtMoneda6.txtMonedaDecimales = canDecimales
        TxtMoneda7.txtMonedaDecimales = canDecimales
        TxtMoneda9.txtMonedaDecimales = canDecimales
        TxtMoneda10.txtMonedaDecimales = canDecimales
        TxtMoneda11.txtMonedaDecimales = canDecimales
        TxtMoneda12.txtMonedaDecimales = canDecimales
        TxtMoneda13.txtMonedaDecimales = canDecimales
        TxtMoneda14.txtMonedaDecimales = canDecimales
        TxtMoneda15.txtMonedaDecimales = canDecimales
        TxtMoneda16.txtMonedaDecimales = canDecimales
        TxtMoneda17.txtMonedaDecimales = 2
        TxtMoneda18.txtMonedaDecimales = canDecimales
        TxtMoneda19.txtMonedaDecimales = canDecimales
        TxtMoneda26.txtMonedaDecimales = CANDECIMALESCANTIDAD

        txtPrecio.txtMonedaDecimales = canDecimales


    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        If KeyAscii = 13 Then
            '----el enter inicia el proceso de entrada
            TxtMoneda11.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down

                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down

                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down

                TextBox5.Focus()
        End Select
    End Sub

#End Region

#Region "Validaciones"

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text = "" Then
            Mensaje("La fecha del comprobante no puede quedar en blanco")
            TextBox5.Focus()
        End If
        If IsDate(TextBox5.Text) Then
            TextBox5.Text = CStr(CDate(TextBox5.Text))
        Else
            Mensaje("La fecha introducida no es válida")
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Else
        End Select

    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        Dim resp As String
        If KeyAscii = 13 Then
            If TxtMoneda17.ReadOnly = False Then

                TxtMoneda17.Focus()

            Else
                TextBox9.Focus()

            End If
        End If

        If KeyAscii = 42 Then 'Buscar..
            Dim dsRecorrer As New DataSet
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            TextBox7.DataBindings.Clear()
            dsRecorrer.Dispose()
            dsRecorrer.Clear()
            dsRecorrer = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Val(Campo_clave_tablas), EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", dsRecorrer, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                If TxtMoneda17.ReadOnly = False Then
                    TxtMoneda17.Focus()
                Else
                    TextBox9.Focus()
                End If

        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()

        End Select
    End Sub

#End Region

#Region "Buscador det_venta"
    Public Sub Buscar_ventas()

        Dim objeto As String
        Dim objeto2 As String
        Dim nrotabla As Long
        Dim prefijo As String
        Dim respuesta As String
        Dim NumTabla As String
        Dim frmbuscarcod As New BuscarCodigo
        Dim objfunciones As New Funcion.Funcion

        Campo_clave_tablas = 0

        CodigoBus = "CODVENTA"


        DescripcionBus = "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)"

        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAVENTA, 103)"
        NombretablaBus = "VENTAS"


        With frmbuscarcod
            .sentencia_where = "ESTADO <> 5 AND CODEMPRESA = "

            .Text = "Buscar Ventas"
            .ordenCodigo.Text = "Fecha"
            .ShowDialog()

            Dim cadena_local As String
            If .DialogResult = DialogResult.OK Then
                Dim parametrosretorno As parametros = .ResultadoBusqueda

                TextBox1.Text = parametrosretorno.CodBuscar
                AsignarDataBindsBuscar(parametrosretorno.CodBuscar)
                CargarDatos = True
                CargarDetalle()
            End If
            frmbuscarcod.Dispose()
        End With
    End Sub

#End Region

#Region "Buscador General"
    Public Sub Buscar_codigo()

        Dim objeto As String
        Dim objeto2 As String
        Dim nrotabla As Long
        Dim prefijo As String
        Dim respuesta As String

        Dim NumTabla As String
        Dim frmbuscarcod As New BuscarCod
        Dim objfunciones As New Funcion.Funcion

        Campo_clave_tablas = 0

        CodigoBus = "CODPRESUPUESTO"
        DescripcionBus = "NUMPRESUPUESTO"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)"
        NombretablaBus = "PRESUPUESTOVENTAS"


        With frmbuscarcod
            .sentencia_where = "ESTADO = 1 AND CODEMPRESA = "
            .Text = "Buscar código de presupuesto"

            .ShowDialog()
            Dim cadena_local As String
            Dim parametrosretorno As parametros = .ResultadoBusqueda
            If parametrosretorno.CodBuscar <> "nothing" And parametrosretorno.CodBuscar <> "nothingCod" Then
                If .DialogResult = DialogResult.OK Then
                    TextBox1.Text = parametrosretorno.CodBuscar
                    AsignarDataBindsBuscar(parametrosretorno.CodBuscar)
                    CargarDatos = True
                    CargarDetalle()
                Else
                    Mensaje("No se encuentra ese código en la Base de Datos...")
                End If
            Else
                If parametrosretorno.CodBuscar = "nothingCod" Then
                    Mensaje("Por favor ingrese un código..")
                    Buscar_codigo()
                End If
            End If
            frmbuscarcod.Dispose()
        End With

        '-----------------------------------------------------------------------
        Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "CODVENTA", "(RTRIM(NUMVENTA) + ' - ' + CASE MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", "Buscar Ventas", "ESTADO <> 5 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> "0" Then

            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

#End Region

#Region "Buscar en otras tablas"
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)

        Dim frmbuscadorcodigo As New BuscarCodigo
        Dim objfunciones As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        frmbuscadorcodigo.Text = nombre_tabla
        frmbuscadorcodigo.ShowDialog()

        If frmbuscadorcodigo.DialogResult = DialogResult.OK Then
            Dim parametrosretorno As parametros = frmbuscadorcodigo.ResultadoBusqueda
            Campo_clave_tablas = parametrosretorno.CodBuscar
        End If
        frmbuscadorcodigo.Dispose()

    End Sub

#End Region

#Region "Buscadores en Tablas dependientes de Empresa"

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        Dim sAsciiStr As Object

        sAsciiStr = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"

        If InStr(sAsciiStr, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdNuevo, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))

    End Sub

#End Region

#Region "Colores y configuraciones"
    Public Sub Configuraciones()

        ' Get the configuration file.
        Dim executingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim executingAssemblyPath As String = executingAssembly.Location
        Dim Config As String = executingAssemblyPath
        Config = Path.GetDirectoryName(executingAssemblyPath)
        Dim configFile As New FileInfo(Config & "\ElriVo.xml")
        ' Load the document.
        Dim xml_document As New XmlDocument
        xml_document.Load(configFile.FullName)

        ' Process the configuration.
        Dim xml_node As XmlNode
        For Each xml_node In xml_document("configuration")("Usuario")

            ' See if the node describes an allowed size.
            If xml_node.Name = "add" Then

                If xml_node.Attributes.GetNamedItem("key").Value = "AnalisisVentas" Then

                    If xml_node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If


                If xml_node.Attributes.GetNamedItem("key").Value = "AnalisisVentasColor1" Then
                    TopLeftColor.Color = Color.FromName(xml_node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xml_node.Attributes.GetNamedItem("key").Value = "AnalisisVentasColor2" Then
                    BottomRightColor.Color = Color.FromName(xml_node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
    End Sub
#End Region

#Region "Función para Closing del Formulario"
    Private Sub AnalisisPresupuesto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Get the configuration file.
        Dim executingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim executingAssemblyPath As String = executingAssembly.Location
        Dim Config As String = executingAssemblyPath
        Config = Path.GetDirectoryName(executingAssemblyPath)
        Dim configFile As New FileInfo(Config & "\ElriVo.xml")
        ' Load the document.
        Dim xml_document As New XmlDocument
        xml_document.Load(configFile.FullName)

        ' Process the configuration.
        Dim xml_node As XmlNode
        For Each xml_node In xml_document("configuration")("Usuario")

            ' See if the node describes an allowed size.
            If xml_node.Name = "add" Then

                If xml_node.Attributes.GetNamedItem("key").Value = "AnalisisVentas" Then

                    If WindowState = FormWindowState.Maximized Then
                        xml_node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xml_node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xml_node.Attributes.GetNamedItem("key").Value = "AnalisisVentasColor1" Then
                    xml_node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xml_node.Attributes.GetNamedItem("key").Value = "AnalisisVentasColor2" Then
                    xml_node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If

        Next
        xml_document.Save(configFile.FullName)
    End Sub
#End Region

#Region "Procedimientos no utilizados"

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        TextBox9.Focus()
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
        End If
        '-2:Anulado - 3:Autorizado - 4:Facturado
        If Val(TextBox8.Text.Trim) = 2 Then
        End If
        If Val(TextBox8.Text.Trim) = 3 Then
        End If

    End Sub


    Private Sub cmdPrimero_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Ultimo()
    End Sub

    Private Sub TxtMoneda10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.TextChanged

    End Sub
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click

    End Sub
    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If Val(TextBox9.Text.Trim) = 1 Then
            Label13.Text = "Incluido"
        Else
            Label13.Text = "Desglosado"
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        If Val(TextBox10.Text.Trim) = 0 Then
            Label11.Text = "Contado"
        Else
            Label11.Text = "Crédito"
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    Private Sub cmdBuscaCod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscaCod.Click
        Call Buscar_ventas()
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        ' Me valida el Numcodigo pero me busca todo el código
        Dim codigo_valido As Long
        Dim nrotabla_fijo As Long
        Dim numcodigo As String

        If TextBox4.Text.Length > 0 Then
            If TextBox3.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox3.Focus()
                Exit Sub
            End If

            nrotabla_fijo = TextBox3.Tag
            codigo_valido = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & nrotabla_fijo & " ", True)
            If codigo_valido = 0 Then
                Mensaje("Número de Comprobante no Existe..!!!")
                TextBox4.Text = ""
                TextBox3.Focus()
                Exit Sub
            Else
                AsignarDataBindsBuscar(codigo_valido)
                TextBox1.Text = codigo_valido
                CargarDatos = True
                CargarDetalle()
            End If

        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Dim rs As String
        Dim numerocodigo As String


        Label20.Text = ""
        TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
        If TextBox3.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox3.Text = ""
            TextBox3.Focus()
        Else
            rs = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            Label20.Text = rs
        End If

    End Sub
    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
#End Region

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

    End Sub
End Class
End Namespace
