Namespace stock
Public Class Impresion

#Region "Variables"
    Dim miFuncion As New Funcion.Funcion
    Dim Cadenas As New Funcion.Cadenas
    Dim Color1, Color2 As String
    Dim Linea As Integer
    Private CargarDatos As Boolean = True
    Dim EstadoDetalle As Integer
    Dim dtCodigo, dtDescripcion, detDetalle, dtDatos, dtMoneda As DataTable
    Dim costo, cotiproducto, cotizacion, cantidad As Decimal
    Dim Candecimales, Decimales As Integer
    Public Telefono As String
    Private codSucursalPertenece As Long
    Dim PrecioProducto As Decimal
    Dim NumMone As String
    Dim DesTalle As String
    Dim DesColor As String
#End Region

#Region "Constructor"
    Public Sub New()

        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        Limpiar()
        Configuraciones()

    End Sub
#End Region

#Region "Pintar Gradiente Form"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            Using brush As Drawing.Brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(brush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub
#End Region

#Region "Redimensionar Form"
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()

        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
#End Region

#Region "Configuraciones de Sistema"
    Private Sub Configuraciones()
        Dim asm As Reflection.Assembly
        asm = Reflection.Assembly.GetExecutingAssembly
        Dim fullpath As String = asm.Location
        Dim path As String = fullpath
        path = System.IO.Path.GetDirectoryName(fullpath)
        Dim xml As System.Xml.XmlDocument
        Dim file As New System.IO.FileInfo(path & "\OndaNet.xml")
        xml = New System.Xml.XmlDocument()
        xml.Load(file.FullName)
        For Each nodo As System.Xml.XmlNode In xml("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
#End Region

#Region "Rutinas de Entrada"
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub
#End Region

#Region "Rutina de Salida"
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Reflection.Assembly
        asm = Reflection.Assembly.GetExecutingAssembly
        Dim fullpath As String = asm.Location
        Dim path As String = fullpath
        path = System.IO.Path.GetDirectoryName(fullpath)
        Dim xml As System.Xml.XmlDocument
        Dim file As New System.IO.FileInfo(path & "\OndaNet.xml")
        xml = New System.Xml.XmlDocument()
        xml.Load(file.FullName)
        Color1 = TopLeftColor.Color.Name.ToString : Color2 = BottomRightColor.Color.Name.ToString
        For Each nodo As System.Xml.XmlNode In xml("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then nodo.Attributes.GetNamedItem("value").Value = Color1
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        xml.Save(file.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intChar As Int16
        intChar = Asc(e.KeyChar)
        If intChar = 27 Then
            Dim result As Integer = MsgBox("¿Desea cancelar la carga y Salir?", MsgBoxStyle.YesNo + _
            MsgBoxStyle.Question, "Impresión de Código de Barra")
            If result = 6 Then
                Me.Close()
            Else
                Exit Sub
            End If
        End If
    End Sub
#End Region

#Region "Varios"
    Sub Limpiar()
        TextBox9.Text = "" : TextBox10.Text = ""
        detDetalle.Rows.Clear() : dgDetalle.TableStyles.Clear() : dgDetalle.DataSource = Nothing

        Me.TxtMoneda2.Text = "" : Me.TxtMoneda3.Text = "" : Me.TxtMoneda4.Text = "" : Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = "" : Me.TxtMoneda18.Text = ""

        EstadoDetalle = 0 : limpiarDetalle() : TextBox9.Focus()
    End Sub

    Private Sub LimpiarDatabinds()
        TextBox9.DataBindings.Clear() : TextBox10.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda2.DataBindings.Clear() : Me.TxtMoneda3.DataBindings.Clear() : Me.TxtMoneda4.DataBindings.Clear() : Me.TxtMoneda12.DataBindings.Clear() : Me.TxtMoneda15.DataBindings.Clear() : Me.TxtMoneda18.DataBindings.Clear()
    End Sub

    Private Sub limpiarDetalle()
        Volcar1.BringToFront() : Volcar2.SendToBack()
        TextBox9.Text = "" : TextBox10.Text = ""
        Me.TxtMoneda3.Text = "" : Me.TxtMoneda4.Text = ""

    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO") : dtDescripcion = New DataTable("DESCRIPCION") : dtDatos = New DataTable("PRODUCTO")
        Label8.Text = "Producto*" : Label10.Text = "Cantidad" : Label18.Text = "Total"
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        Me.TxtMoneda2.Visible = False : Me.TxtMoneda15.Visible = False : Me.TxtMoneda18.Visible = False : Me.TxtMoneda4.Visible = False
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler KeyPress, AddressOf Me.Salir

    End Sub

    Sub HabilitarBotones()
        Volcar1.Visible = False : Volcar2.Visible = False
        Borrar1.Visible = False : Borrar2.Visible = False
    End Sub

    Sub DeshabilitarBotones()
        Volcar1.Visible = True : Volcar2.Visible = True
        Borrar1.Visible = True : Borrar2.Visible = True
    End Sub

    Private Sub Nuevo()
        Limpiar()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
    End Sub

    Private Sub Imprimir()

        ImprimirComprobante()

    End Sub

    Private Sub ImprimirComprobante()

        Dim margins As CrystalDecisions.Shared.PageMargins
        Dim result As Integer = MsgBox("¿Desea imprimir los Códigos ingresados?", MsgBoxStyle.YesNo + _
                                      MsgBoxStyle.Question, "Impresión de Código de Barra")
        If result = 6 Then

            Dim spath As String

            Dim sistema As New Funcion.Sistema

            Dim InformeTipoPDF As New SentInformes.Informes

            Dim VerInformes As New VerInformes

            spath = sistema.AppPath(False)
            Try

                Dim ss As String = spath.Substring(spath.Length - 3, 3)
                If ss = "bin" Then spath = spath.Substring(0, spath.Length - 4)

            Finally
            End Try

            spath = spath & "\DsBalance.xsd"

            Dim infor As New VerInformes

            If RadioButton1.Checked Then

                reporte = New impEtiqueta7

                Dim Doc As New System.Drawing.Printing.PrintDocument
                reporte.SetDataSource(InformeTipoPDF.ImpEtiqueta(detDetalle, Telefono, spath))


                PrintDialog1 = New PrintDialog()
                PrintDialog1.Document = Doc
                PrintDialog1.AllowSomePages = True

                If (PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                    With PrintDialog1.PrinterSettings
                        If .PrintRange = System.Drawing.Printing.PrintRange.SomePages Then reporte.PrintToPrinter(.Copies, .Collate, .FromPage, .ToPage) Else reporte.PrintToPrinter(.Copies, .Collate, 0, 0)
                    End With
                End If
                reporte.Close() : reporte.Dispose()
            End If

            If RadioButton2.Checked Then
                reporte = New impEtiqueta6

                Dim Doc As New System.Drawing.Printing.PrintDocument
                reporte.SetDataSource(InformeTipoPDF.ImpEtiqueta(detDetalle, Telefono, spath))


                PrintDialog1 = New PrintDialog()
                PrintDialog1.Document = Doc
                PrintDialog1.AllowSomePages = True

                If (PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                    With PrintDialog1.PrinterSettings
                        If .PrintRange = System.Drawing.Printing.PrintRange.SomePages Then reporte.PrintToPrinter(.Copies, .Collate, .FromPage, .ToPage) Else reporte.PrintToPrinter(.Copies, .Collate, 0, 0)
                    End With
                End If
                reporte.Close() : reporte.Dispose()
            End If

            If RadioButton3.Checked Then
                reporte = New impEtiqueta5

                Dim Doc As New System.Drawing.Printing.PrintDocument
                reporte.SetDataSource(InformeTipoPDF.ImpEtiqueta(detDetalle, Telefono, spath))


                PrintDialog1 = New PrintDialog()
                PrintDialog1.Document = Doc
                PrintDialog1.AllowSomePages = True

                If (PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName
                    With PrintDialog1.PrinterSettings
                        If .PrintRange = System.Drawing.Printing.PrintRange.SomePages Then reporte.PrintToPrinter(.Copies, .Collate, .FromPage, .ToPage) Else reporte.PrintToPrinter(.Copies, .Collate, 0, 0)
                    End With
                End If
                reporte.Close() : reporte.Dispose()
            End If
        End If

    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
    End Sub


    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea" : txtFocus.Focus()

    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)


        EliminarDetalle()


    End Sub
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Borrar1.Visible = False : Me.Borrar2.Visible = True
    End Sub
    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Borrar1.Visible = True : Me.Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Volcar1.Visible = False : Me.Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Volcar1.Visible = True : Me.Volcar2.Visible = False
    End Sub

#End Region

#Region "Capturar Teclas"
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim intChar As Int16
        intChar = Asc(e.KeyChar)

        If intChar = 42 Then
            Dim dsc As New DataSet
            Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN TALLE T ON T.NUMTALLE = P.NUMTALLE AND T.CODEMPRESA = P.TAL_CODEMPRESA LEFT OUTER JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR", "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')", "P.CODPRODUCTO", "P.CODIGOBARRA", "Productos", "P.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                TextBox10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If intChar = 13 Then
            'Cargo Datos del Código
            If TextBox9.Text.Trim = "" Then
            Else
                Me.TxtMoneda3.Focus()
            End If
        End If

        If intChar = 43 Then
            Dim valor As Long
            valor = miFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            If valor = 0 Then
                Dim MiProducto As New Producto
                MiProducto.Tag = 5
                MiProducto.ShowDialog()
                TextBox9.Tag = MiProducto.TextBox1.Tag
                TextBox9.Text = MiProducto.TextBox1.Text
                TextBox10.Text = miFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                MiProducto.TextBox1.Focus()
                MiProducto.Dispose()
            End If
            e.Handled = True
        End If

        If intChar = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim intChar As Int16
        intChar = Asc(e.KeyChar)

        If intChar = 13 Then Me.TxtMoneda3.Focus()
        If intChar = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim intChar As Int16
        intChar = Asc(e.KeyChar)
        If intChar = 13 Then

            Me.txtFocus.Text = "linea" : Me.txtFocus.Focus()
        End If

        If intChar = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : Me.TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub

#End Region

#Region "Validated"
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Text = TextBox9.Text.Replace("'", "-") : TextBox9.Text = Cadenas.Reemplazar(TextBox9.Text, "'", "-")
            TextBox9.Text = TextBox9.Text.Replace("-", "/") : TextBox9.Text = Cadenas.Reemplazar(TextBox9.Text, "-", "/")
            TextBox9.Tag = miFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            Dim cod As String = miFuncion.Descripcion_Tabla("NUMTALLE", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            DesTalle = Me.miFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", cod, Principal.EmpCodigo)

            Dim codColor As String = miFuncion.Descripcion_Tabla("NUMCOLOR", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            DesColor = Me.miFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", codColor, Principal.EmpCodigo)


            Dim Valor21 As String
            Valor21 = miFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE = '2' OR NUMTIPOCLIENTE ", "DET", EmpCodigo)


            PrecioProducto = miFuncion.Descripcion_Tabla("'') AS NADA,ISNULL(P.PRECIOVENTA,0", "PRECIO P", "P.CODPRODUCTO = " & TextBox9.Tag & " AND P.CODTIPOCLIENTE = " & Valor21 & " AND CODEMPRESA = " & EmpCodigo & " --------", "FULANO(", 1)

            'Obtengo Valor de Impuestos
            Dim CodIva As Long
            Dim CoefIva As Decimal
            CodIva = miFuncion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            CoefIva = miFuncion.Descripcion_Tabla("'') AS NADA,ISNULL(I.COHEFICIENTE,0", "IVA I", "I.CODIVA = " & CodIva & "  AND CODEMPRESA = " & EmpCodigo & " --------", "FULANO(", 1)

            'Populamos el Precio de la tabla precio
            PrecioProducto = System.Math.Round(PrecioProducto * CoefIva, 0)

            'Obtenemos moneda de la tabla precio
            Dim codMoneda As Long
            codMoneda = miFuncion.Validar_Tabla("CODMONEDA", "PRECIO", "CODPRIORIDAD = 1 AND CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            NumMone = miFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", codMoneda, Principal.EmpCodigo)


            If Val(TextBox9.Tag) <> 0 Then
                TextBox10.Text = miFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                For num As Integer = 1 To detDetalle.Rows.Count
                    If EstadoDetalle = 2 And num <> Me.Linea Then
                        If detDetalle.Rows(num - 1)("codigo") = TextBox9.Text Then Mensaje("Ya existe este codigo en el detalle...!") : TextBox9.Focus() : Exit Sub
                    Else
                        If EstadoDetalle = 0 Then
                            If detDetalle.Rows(num - 1)("codigo") = TextBox9.Text Then Mensaje("Ya existe este codigo en el detalle...!") : TextBox9.Focus() : Exit Sub
                        End If
                    End If
                Next
            Else
                Mensaje("El codigo de producto no existe")
                limpiarDetalle() : TextBox9.Focus() : Exit Sub
            End If
        Else
            limpiarDetalle() : Exit Sub
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If Me.TxtMoneda3.Text = "" Then Exit Sub

        Dim cotizac, precio_unit As Decimal
        cotizac = CDec(Me.TxtMoneda3.Text)

    End Sub

    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.TxtMoneda3.Text = "" Then Exit Sub

        Dim cotizac, precio_unit As Decimal
        cotizac = CDec(Me.TxtMoneda3.Text)

    End Sub

#End Region

#Region "Detalle"
    Private Sub MakeTable()
        detDetalle = New DataTable("detDetalle")
        Dim idc As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim codigo As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim cod As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim descrip As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim cant As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim prec As DataColumn = New DataColumn("Precio", GetType(System.String))
        Dim mone As DataColumn = New DataColumn("Moneda", GetType(System.String))
        Dim talle As DataColumn = New DataColumn("Talle", GetType(System.String))
        Dim colColor As DataColumn = New DataColumn("Color", GetType(System.String))


        detDetalle.Columns.Add(idc)
        detDetalle.Columns.Add(codigo)
        detDetalle.Columns.Add(descrip)
        detDetalle.Columns.Add(cant)
        detDetalle.Columns.Add(cod)
        detDetalle.Columns.Add(prec)
        detDetalle.Columns.Add(mone)
        detDetalle.Columns.Add(talle)
        detDetalle.Columns.Add(colColor)


    End Sub

    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detDetalle.Rows(Me.Linea - 1)("Codigo") = RTrim(TextBox9.Text)
            detDetalle.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detDetalle.Rows(Me.Linea - 1)("Cantidad") = Me.TxtMoneda3.Text

            detDetalle.Rows(Me.Linea - 1)("Precio") = PrecioProducto
            detDetalle.Rows(Me.Linea - 1)("Moneda") = NumMone
            detDetalle.Rows(Me.Linea - 1)("Talle") = DesTalle
            detDetalle.Rows(Me.Linea - 1)("Color") = DesColor

            Me.Linea = 0
            EstadoDetalle = 0

        Else
            Dim fila As DataRow
            Dim li As Integer = detDetalle.Rows.Count + 1
            fila = detDetalle.NewRow
            fila("Lin") = li
            detDetalle.Rows.Add(fila)

            detDetalle.Rows(li - 1)("Codigo") = RTrim(TextBox9.Text)
            detDetalle.Rows(li - 1)("Descripcion") = TextBox10.Text
            detDetalle.Rows(li - 1)("Cantidad") = Me.TxtMoneda3.Text

            detDetalle.Rows(li - 1)("Precio") = PrecioProducto
            detDetalle.Rows(li - 1)("Moneda") = NumMone
            detDetalle.Rows(li - 1)("Talle") = DesTalle
            detDetalle.Rows(li - 1)("Color") = DesColor
        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim DataStyle As New DataGridTableStyle
        DataStyle.MappingName = "detDetalle"
        DataStyle.AlternatingBackColor = Color.LightGray
        DataStyle.AllowSorting = False

        Dim ColumnStyle As New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Nº"
        ColumnStyle.Width = 50
        DataStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Codigo"
        ColumnStyle.HeaderText = "Producto"
        ColumnStyle.Width = 150
        DataStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Descripcion"
        ColumnStyle.HeaderText = ""
        ColumnStyle.Width = 200
        DataStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Cantidad"
        ColumnStyle.HeaderText = "Cantidad"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        DataStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Precio"
        ColumnStyle.HeaderText = "Precio"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        DataStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Moneda"
        ColumnStyle.HeaderText = "Moneda"
        ColumnStyle.Width = 100
        ColumnStyle.Alignment = HorizontalAlignment.Right
        DataStyle.GridColumnStyles.Add(ColumnStyle)

        DataStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(DataStyle)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#Region "Editar Linea del Detalle"

    Private Sub CargarLinea()
        TextBox9.Text = detDetalle.Rows(Me.Linea - 1)("Codigo")
        TextBox9.Tag = detDetalle.Rows(Me.Linea - 1)("CodProducto")
        TextBox10.Text = detDetalle.Rows(Me.Linea - 1)("Descripcion")
        TxtMoneda3.TextoSQL(CDec(detDetalle.Rows(Me.Linea - 1)("Cantidad")))
        Me.MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
#End Region

    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto") : TextBox9.Focus() : Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad") : txtFocus.Text = "nolimpia" : TxtMoneda3.Focus() : Exit Sub
        Else
            If CDec(TxtMoneda3.Text) = 0 Then
                Mensaje("Ingrese la cantidad") : txtFocus.Text = "nolimpia" : TxtMoneda3.Focus() : Exit Sub
            End If
        End If

        For num As Long = 1 To detDetalle.Rows.Count
            If EstadoDetalle = 2 And num <> Me.Linea Then
                If detDetalle.Rows(num - 1)("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle") : TextBox9.Focus() : Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detDetalle.Rows(num - 1)("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle") : TextBox9.Focus() : Exit Sub
                    End If
                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detDetalle.Rows.Count > 0 Then
            dgDetalle.DataSource = detDetalle
            Dim ultima As Integer = detDetalle.Rows.Count - 1
            Dim p As New DataGridCell(ultima, 0)
            dgDetalle.CurrentCell = p
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then
            Dim result As Integer = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + _
            MsgBoxStyle.Question, "Ajuste")
            If result = 6 Then
                Dim dc As New DataSet
                Dim indice As Integer
                Dim codigo As Long

                indice = Me.Linea - 1
                Me.Linea = 0
                Try
                    detDetalle.Rows(indice).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For i As Integer = 0 To detDetalle.Rows.Count - 1
                    detDetalle.Rows(i)("Lin") = i + 1
                Next

                EstadoDetalle = 0


                MakeTotales()
            Else
                Me.Linea = 0
                EstadoDetalle = 0
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        If detDetalle.Rows.Count <> 0 Then
            dgDetalle.DataSource = detDetalle
            Dim ultima As Integer = detDetalle.Rows.Count - 1
            Dim p As New DataGridCell(ultima, 0)
            dgDetalle.CurrentCell = p
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()

    End Sub
#End Region

#Region "Validar Grilla"
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim ht As DataGrid.HitTestInfo
        Try
            Dim grid As DataGrid = CType(sender, DataGrid)
            ht = grid.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle.Item(ht.Row, 0)
            dgDetalle.Select(ht.Row)
            CargarLinea()

        Catch
        Finally
        End Try

    End Sub
#End Region

#Region "Pedido Total"

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        TextBox9.Focus()
    End Sub

    Private Sub MakeTotales()
        'Muestro total de cantidades del detalle

        Dim tot, canti As Decimal
        For i As Integer = 1 To detDetalle.Rows.Count
            canti = detDetalle.Rows(i - 1)("Cantidad")
            tot = tot + canti
        Next
        TxtMoneda12.Text = tot
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus


        If txtFocus.Text = "linea" Then txtFocus.Text = "agregarNuevoDetalle()" : agregarDetalle() : If txtFocus.Text <> "nolimpia" Then TextBox9.Focus()
        If txtFocus.Text = "agregarNuevoDetalle()" Then agregarNuevoDetalle() : TextBox9.Focus()
        If txtFocus.Text = "nolimpiar" Then TextBox9.Focus()
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

#Region "Volcar / Borrar"

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea" : txtFocus.Focus()

    End Sub

    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        Me.EliminarDetalle()
    End Sub
#End Region

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscadora As New BuscarProducto
        Dim sqlbuscar As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscadora.Text = nombre_tabla

        buscadora.ShowDialog()
        If buscadora.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim result2 As parametros
            result2 = buscadora.ResultadoBusqueda
            Campo_clave_tablas = result2.CodBuscar
        End If
        buscadora.Dispose()
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True

        End If
    End Sub

    Public Sub buscar_producto(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscadora As New BuscarProducto
        Dim sqlbuscar As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        buscadora.sentencia_where = "P.CODEMPRESA=" & EmpCodigo & "'-------"
        buscadora.Text = nombre_tabla

        buscadora.ShowDialog()
        If buscadora.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim result2 As parametros
            result2 = buscadora.ResultadoBusqueda
            Campo_clave_tablas = result2.CodBuscar
        End If
        buscadora.Dispose()
    End Sub

    Private Sub btnImprimirSimple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub print_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    End Sub

End Class
End Namespace
