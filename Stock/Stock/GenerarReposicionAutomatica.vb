' Builds an automatic stock distribution from a selected replenishment order and turns it into
' ENVIOREPOSICION rows and inter-branch transfers. CargarReposicion splits each product's stock at
' branch 13 across branches into detTransferencias. MakeDataSetCopy then re-sorts those rows by
' branch into detTransferenciasCopy and collects the distinct branches in detTransferenciasSuc.
' GenerarTransferenciaAut writes an envio header, GenerarDetReposicion writes per-lot detail
' lines, and SentTransferencias creates the transfers; when a step fails, the envio rows are
' deleted. The fields ending in Rep are scratch values that each row builder reads, so they must
' be set before every call.
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class GenerarReposicionAutomatica

    ''' <summary>
    ''' Used by the two GenerarTransferenciaAut methods, and only after the envio rows exist, to
    ''' create the transfers through InsertarTransferenciaAutRepComp.
    ''' </summary>
    Private SentTransferencias As New SentTransferencias.Transferencias
    ''' <summary>
    ''' Source of every data table this form reads (DsCargarDetalleSucursal, DsRepDetalleProducto,
    ''' DsDetalleStkSucursalVenc, DsEnvioReposicion) and of the envio inserts.
    ''' </summary>
    Private JalvoTec As New JalvoTec.Reposicion

    ''' <summary>
    ''' Branch code of the row being processed. The allocation loop and GenerarDetReposicion
    ''' overwrite it per row, and Limpiar resets it to 0, so its value outside those loops is just
    ''' the last one seen.
    ''' </summary>
    Dim codSucursal As Long
    Private dtDetalle As DataTable

    ''' <summary>
    ''' Colour names captured by ColorChanged; _Closing writes them back to ElriVo.xml under this
    ''' form's Color1 and Color2 keys.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    Dim sucursal As Long
    Dim moneda As Long
    Dim detReposicionDetSucursal As New DataTable
    Dim detReposicionDetSucursalVenc As New DataTable
    ''' <summary>
    ''' Allocation rows in the order CargarReposicion produced them, one per branch share of a
    ''' product. Its DefaultView is sorted by CodSucursal in MakeDataSetCopy, but its Rows
    ''' collection stays in insertion order.
    ''' </summary>
    Dim detTransferencias As New DataTable
    ''' <summary>
    ''' The sorted, renumbered copy that the grid shows, that cmdAnular checks for rows, and that
    ''' GenerarTransferenciaAut passes to the envio header insert.
    ''' </summary>
    Dim detTransferenciasCopy As New DataTable
    ''' <summary>
    ''' Lot-level split filled by the CargarReposicionDetSucursal methods; MakeTotales and
    ''' MakeTotaleVenc sum its Total column into TxtMoneda2.
    ''' </summary>
    Dim detTransferenciasVenc As New DataTable
    ''' <summary>
    ''' One row per distinct CodSucursal in ascending order, built alongside detTransferenciasCopy
    ''' and handed to InsertarTransferenciaAutRepComp as the list of branches to transfer to.
    ''' </summary>
    Dim detTransferenciasSuc As New DataTable
    Dim dtEnvioRepCap As New DataTable
    ''' <summary>
    ''' Rows returned by DsEnvioReposicion for the envio just created; GenerarDetReposicion reads
    ''' CODPRODUCTO, CANTIDAD, CODSUCURSAL and MANEJAVENC from each row.
    ''' </summary>
    Dim dtEnvioRepDet As New DataTable

    Dim Linea As Int32

    Dim EstadoDetalle As Int32

    ''' <summary>
    ''' Scratch parameters for MakeDataSet and MakeDataSetDetSucursalVenc. They are strings because
    ''' most columns of the detail tables are strings, and the two Int64 columns convert them when
    ''' assigned.
    ''' </summary>
    Dim CodSucursalRep As String
    Dim SucursalRep As String
    Dim CodProductoRep As String
    Dim CodigoRep As String
    Dim DescripcionRep As String
    Dim LoteRep As String
    Dim vencimientoRep As String
    Dim CantidadRep As String
    Dim CostoUltimoRep As String
    Dim CostoPromedioRep As String
    Dim TotalRep As String
    Dim TotalGral As String
    Dim ManejaVencRep As String
    Dim SaldoRep As String

    Dim conta As Int32
    ''' <summary>
    ''' Outcome flag of GenerarDetReposicion: reset to 0 on entry and set to 1 on any failure.
    ''' GenerarTransferenciaAut reads it to choose between creating the transfers and deleting the
    ''' envio rows.
    ''' </summary>
    Dim BanEnvioDet As Int32 = 0
    Public Sub New()
        MyBase.New()

        'Llamada requerida por el Diseñador de Windows Forms.
        InitializeComponent()

        ' The table schemas must exist before Load runs Limpiar, which clears rows of
        ' detTransferencias and detTransferenciasCopy.
        MakeTable()
        MakeTableDetVenc()
        MakeTableCopy()
        MakeTableSuc()
    End Sub

    ''' <summary>
    ''' Repaints the gradient at once and keeps the colour names so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString()
        color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two colour pickers.
    ''' LinearGradientBrush throws on a zero-width or zero-height rectangle, as when the form is
    ''' minimised; the empty Catch then skips painting, and Finally disposes any brush that was
    ''' made.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim backBrush As Brush
        Try
            backBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (backBrush Is Nothing) Then backBrush.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' A gradient depends on the rectangle size, so a resize must repaint the whole background.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Order matters: Texto creates fonts and the Esc handler, Limpiar resets fields and tables,
    ''' Configuraciones then applies the saved colours, and focus goes to the document-type box as
    ''' the first input.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Me.TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Applies bold fonts and IndianRed text to the input boxes and registers Salir for the form's
    ''' KeyPress. It runs once, from Load; a second call would add a second Esc handler.
    ''' </summary>
    Private Sub Texto()

        dtDetalle = New DataTable("DETALLE")

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label8.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label20.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed

        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.ForeColor = Color.IndianRed

        TextBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox2.ForeColor = Color.IndianRed

        TextBox3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox3.ForeColor = Color.IndianRed

        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        GroupBox1.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        cmdAnular.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Resets the screen for a new order. The computed tables are cleared here, as setting
    ''' FlatRadioButton1 fires its CheckedChanged handler only when the option changes.
    ''' </summary>
    Private Sub Limpiar()

        ' A Tag of 0 means no record is selected; later code tests TextBox3.Tag and TextBox4.Tag
        ' against 0. "REP" is the default text typed into the document-type box.
        Me.TextBox3.Tag = 0
        Me.TextBox3.Text = "REP"
        Me.Label20.Text = ""

        Me.TextBox4.Text = ""
        Me.TextBox4.Tag = 0

        Me.TextBox1.Tag = 0
        Me.TextBox1.Text = ""
        Me.Label4.Text = ""

        Me.TextBox2.Tag = 0
        Me.TextBox2.Text = ""

        Me.TxtMoneda4.Text = ""

        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""

        ' Decimal settings of the money boxes are fixed before anything is formatted into them.
        Call DecimalCotizacion()
        detTransferencias.Rows.Clear()
        detTransferenciasCopy.Rows.Clear()
        Me.FlatRadioButton1.Checked = True


        ' The handler ignores its arguments, so passing Nothing simply shows Panel2 and hides
        ' Panel1.
        Call LinkLabel2_LinkClicked(Nothing, Nothing)

        ' Today's date, locked. Its FechaCadena is used as the date of the envio header, the
        ' transfers and the exchange-rate lookup.
        Me.Fecha2.Text = Date.Now.ToShortDateString()
        Me.Fecha2.Enabled = False
        codSucursal = 0
    End Sub


    ''' <summary>
    ''' Loads the two gradient colours for this form from ElriVo.xml next to the executable. The
    ''' keys are the form name plus Color1 and Color2. If the file or the configuration/Usuario node
    ''' is missing, the load throws.
    ''' </summary>
    Sub Configuraciones()
        Dim assInfo As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim FileLoc As String = assInfo.Location
        Dim PathName As String = FileLoc
        PathName = System.IO.Path.GetDirectoryName(FileLoc)
        Dim FilInfo As New IO.FileInfo(PathName & "\ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument()
        ' With no resolver, Load does not fetch external DTDs or entities referenced by the file.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(FilInfo.FullName)

        ' Only child elements named add under configuration/Usuario are examined; each key is
        ' compared with the form's Name plus Color1 or Color2. Color.FromName does not throw on an
        ' unknown name; it returns a colour with all-zero ARGB.
        For Each nodeConfig As XmlNode In CType(CType(xmldoc.Item("configuration").Item("Usuario"), XmlNode), XmlNode)

            If nodeConfig.Name = "add" Then

                If nodeConfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodeConfig.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodeConfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodeConfig.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Re-reads ElriVo.xml, overwrites the value of the add entries whose keys match this form's
    ''' colour keys, and saves the file. Only entries that already exist are updated, and a missing
    ''' file or node makes the close handler throw.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assInfo As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim FileLoc As String = assInfo.Location
        Dim PathName As String = FileLoc
        PathName = System.IO.Path.GetDirectoryName(FileLoc)
        Dim FilInfo As New IO.FileInfo(PathName & "\ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument()
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(FilInfo.FullName)

        For Each nodeConfig As XmlNode In CType(CType(xmldoc.Item("configuration").Item("Usuario"), XmlNode), XmlNode)

            If nodeConfig.Name = "add" Then

                If nodeConfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodeConfig.Attributes.GetNamedItem("value").Value = color1
                End If

                If nodeConfig.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodeConfig.Attributes.GetNamedItem("value").Value = color2
                End If

            End If

        Next

        xmldoc.Save(FilInfo.FullName)

    End Sub

    ''' <summary>
    ''' Character code 27 is Esc; any other key passes through.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Proceeds only if CargarReposicion left rows in detTransferenciasCopy. Limpiar runs on both
    ''' paths, so the screen is reset after either a generation attempt or the warning.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

        If detTransferenciasCopy.Rows.Count > 0 Then
            Call GenerarTransferenciaAut()
            Limpiar()
        Else
            MsgBox("No existen datos a procesar")
            Call Limpiar()
        End If

    End Sub

    ''' <summary>
    ''' Enter moves on to the order box. '*' (code 42) opens the Buscar_Tabla lookup, which reports
    ''' its choice through the globals Campo_clave_tablas, Campo_numero_tablas and
    ''' Campo_descripcion_tablas; a key of "0" means nothing was chosen. e.Handled stops the '*'
    ''' from being typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Select Case Asc(e.KeyChar)
            Case 13
                Me.TextBox4.Focus()
            Case 42
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = "0" Then
                    Me.TextBox3.Tag = 0
                    Me.TextBox3.Text = ""
                    Me.Label20.Text = ""
                Else
                    Me.TextBox3.Tag = Campo_clave_tablas
                    Me.TextBox3.Text = Campo_numero_tablas
                    Me.Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select

        ' A null character is swallowed so it never reaches the text box.
        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
        End Select

    End Sub


    ''' <summary>
    ''' Enter moves focus to cmdAnular, which fires TextBox4.Validated, where the distribution is
    ''' offered. '*' opens a lookup of orders whose lines with CANTPEDIDO &gt; 0 still have a
    ''' positive summed SALDO and that have no envio row with both CODCOMPRA and CODTRANSFERENCIA
    ''' set. CONVERT style 103 shows the order date as dd/mm/yyyy.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                Me.cmdAnular.Focus()
            Case 42
                Call Buscar_Tabla("ORDENREPOSICION T  INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE LEFT OUTER JOIN PROVEEDOR PV ON PV.CODPROVEEDOR = T.CODPROVEEDOR " & _
                                       " LEFT OUTER JOIN LABORATORIO LA ON LA.CODLABORATORIO = T.CODPROVEEDOR " & _
                                       " INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL",
                                      " CASE WHEN T.TIPOPROVEEDOR = 0 THEN RTRIM(PV.APELLIDO) + RTRIM(PV.NOMBRE) ELSE RTRIM(LA.DESLABORATORIO) END",
                                      "CODREPOSICION",
                                      "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMREPOSICION)",
                                      "Buscar ORDEN REPOSICION",
                                      " (SELECT SUM(SALDO) FROM ORDENREPOSICIONDETSUCURSAL O WHERE O.CODREPOSICION=T.CODREPOSICION AND O.CANTPEDIDO>0)>0 AND (SELECT COUNT(CODREPOSICION) FROM ENVIOREPOSICION WHERE (CODCOMPRA IS NOT NULL AND  CODTRANSFERENCIA IS NOT NULL) AND CODREPOSICION=T.CODREPOSICION)=0 AND T.CODEMPRESA = ",
                                      "",
                                      "",
                                      "CONVERT(VARCHAR(10), T.FECHAREPOSICION,103)",
                                      "Fecha",
                                      "", "", "",
                                      "", "", "", "")
                ' On a choice, the chain is filled in order: order number, then the purchase order
                ' found through ORDENREPOSICIONDETALLE, then the purchase found through
                ' COMPRASORDENCOMPRA. Each step runs only if the previous one produced a non-zero
                ' key.
                If CDbl(Campo_clave_tablas) <> 0 Then
                    Me.TextBox4.Tag = Campo_clave_tablas
                    Me.TextBox4.Text = funcion.Descripcion_Tabla("NUMREPOSICION", "ORDENREPOSICION", "CODREPOSICION", Campo_clave_tablas, EmpCodigo)

                    Me.TextBox1.Tag = funcion.Validar_Tabla_Sin_Empresa("CODORDENCOMPRA", "ORDENREPOSICIONDETALLE", "CODREPOSICION", Val(Me.TextBox4.Tag))
                    Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMORDENCOMPRA", "ORDENCOMPRA", "CODORDENCOMPRA", Val(Me.TextBox1.Tag), EmpCodigo)
                    Me.Label4.Text = Campo_descripcion_tablas

                    ' Campo1_clave carries the extra date column that the lookup returned.
                    Me.Fecha1.Text = Campo1_clave
                    Me.Fecha1.Visible = True
                    Me.Fecha1.Enabled = False
                    If Me.TextBox1.Tag <> 0 Then
                        Me.TextBox2.Tag = funcion.Validar_Tabla_Sin_Empresa("CODCOMPRA", "COMPRASORDENCOMPRA", "CODORDENCOMPRA", Val(Me.TextBox1.Tag))
                        Me.TextBox2.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Val(Me.TextBox2.Tag), EmpCodigo)
                        ' When a purchase exists, the purchase field is shown and the mode
                        ' switches to FlatRadioButton2 (ManejaVencimiento = 1). That radio's
                        ' CheckedChanged clears any distribution already computed.
                        If Me.TextBox2.Tag <> 0 Then
                            Me.TextBox2.Visible = True
                            Me.Label8.Visible = True
                            Me.FlatRadioButton2.Checked = True
                        End If
                    End If
                End If

                e.Handled = True
        End Select

        Select Case Asc(e.KeyChar)
            Case 0
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other box, since the header has only two input fields.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The shared validator resolves the typed document-type code into TextBox3.Tag and Label20,
    ''' and its message is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAnular, Me.TextBox3, Me.Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Resolves a typed order number into TextBox4.Tag, using a throwaway Label for the
    ''' description. With a Tag of 0 nothing happens. With text present, the purchase-order chain is
    ''' reloaded, and only when a purchase order exists is the user asked to compute the
    ''' distribution. With a Tag but empty text, the screen is reset.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Dim Descripcion As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAnular, Me.TextBox4, Descripcion, "CODREPOSICION", "ORDENREPOSICION", "NUMREPOSICION", "NUMREPOSICION", EmpCodigo))
        If Me.TextBox4.Tag = 0 Then
        Else
            If Me.TextBox4.Text <> "" Then
                Me.TextBox4.Text = funcion.Descripcion_Tabla("NUMREPOSICION", "ORDENREPOSICION", "CODREPOSICION", Val(Me.TextBox4.Tag), EmpCodigo)
                Me.TextBox1.Tag = funcion.Validar_Tabla_Sin_Empresa("CODORDENCOMPRA", "ORDENREPOSICIONDETALLE", "CODREPOSICION", Val(Me.TextBox4.Tag))
                Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMORDENCOMPRA", "ORDENCOMPRA", "CODORDENCOMPRA", Val(Me.TextBox1.Tag), EmpCodigo)
                If Me.TextBox1.Tag <> 0 Then
                    Me.TextBox2.Tag = funcion.Validar_Tabla_Sin_Empresa("CODCOMPRA", "COMPRASORDENCOMPRA", "CODORDENCOMPRA", Val(Me.TextBox1.Tag))
                    Me.TextBox2.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Val(Me.TextBox2.Tag), EmpCodigo)
                    If Me.TextBox2.Tag <> 0 Then
                        Me.TextBox2.Visible = True
                        Me.Label8.Visible = True
                        Me.FlatRadioButton2.Checked = True
                    End If
                    ' OK runs the allocation and brings Panel1, holding dgDetalle, to the front.
                    ' The follow-up check tells the user when no product at branch 13 had stock to
                    ' distribute.
                    If MsgBox("¿Desea generar datos para la reposicion automática?", MsgBoxStyle.OkCancel, "Reposicion") = MsgBoxResult.Ok Then
                        Call CargarReposicion()
                        Me.Panel1.Visible = True
                        Me.Panel1.BringToFront()
                        If detTransferenciasCopy.Rows.Count > 0 Then
                            Me.cmdAnular.Focus()
                        Else
                            MsgBox("No existen datos a procesar. Verifique!!!")
                        End If
                    End If
                End If
            Else
                Call Limpiar()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Schema of the raw allocation table. Lin, CodSucursal and CodProducto are Int64; quantities,
    ''' costs and totals are stored as formatted strings, which MakeTotales later parses back to
    ''' Decimal. Column order does not affect display, since the grid uses a table style.
    ''' </summary>
    Private Sub MakeTable()

        detTransferencias = New DataTable("detTransferencias")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodSucursal As New DataColumn("CodSucursal", GetType(System.Int64))
        Dim Sucursal As New DataColumn("Sucursal", GetType(System.String))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim ManejaVenc As New DataColumn("ManejaVenc", GetType(System.String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Saldo As New DataColumn("Saldo", GetType(System.String))
        Dim CostoUltimo As New DataColumn("CostoUltimo", GetType(System.String))
        Dim CostoPromedio As New DataColumn("CostoPromedio", GetType(System.String))
        Dim Total As New DataColumn("Total", GetType(System.String))
        Dim vencimiento As New DataColumn("vencimiento", GetType(System.String))
        Dim Lote As New DataColumn("Lote", GetType(System.String))

        detTransferencias.Columns.Add(Lin)
        detTransferencias.Columns.Add(CodSucursal)
        detTransferencias.Columns.Add(Sucursal)
        detTransferencias.Columns.Add(Descripcion)
        detTransferencias.Columns.Add(CodProducto)
        detTransferencias.Columns.Add(Codigo)
        detTransferencias.Columns.Add(ManejaVenc)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(Saldo)
        detTransferencias.Columns.Add(CostoUltimo)
        detTransferencias.Columns.Add(CostoPromedio)
        detTransferencias.Columns.Add(Total)
        detTransferencias.Columns.Add(vencimiento)
        detTransferencias.Columns.Add(Lote)

    End Sub

    ''' <summary>
    ''' Same columns as detTransferencias. The table name must differ, because
    ''' DataGridTableStyle.MappingName in MakeDataStyleCopy selects a style by TableName.
    ''' </summary>
    Private Sub MakeTableCopy()

        detTransferenciasCopy = New DataTable("detTransferenciasCopy")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodSucursal As New DataColumn("CodSucursal", GetType(System.Int64))
        Dim Sucursal As New DataColumn("Sucursal", GetType(System.String))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim ManejaVenc As New DataColumn("ManejaVenc", GetType(System.String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Saldo As New DataColumn("Saldo", GetType(System.String))
        Dim CostoUltimo As New DataColumn("CostoUltimo", GetType(System.String))
        Dim CostoPromedio As New DataColumn("CostoPromedio", GetType(System.String))
        Dim Total As New DataColumn("Total", GetType(System.String))
        Dim vencimiento As New DataColumn("vencimiento", GetType(System.String))
        Dim Lote As New DataColumn("Lote", GetType(System.String))

        detTransferenciasCopy.Columns.Add(Lin)
        detTransferenciasCopy.Columns.Add(CodSucursal)
        detTransferenciasCopy.Columns.Add(Sucursal)
        detTransferenciasCopy.Columns.Add(Descripcion)
        detTransferenciasCopy.Columns.Add(CodProducto)
        detTransferenciasCopy.Columns.Add(Codigo)
        detTransferenciasCopy.Columns.Add(ManejaVenc)
        detTransferenciasCopy.Columns.Add(Cantidad)
        detTransferenciasCopy.Columns.Add(Saldo)
        detTransferenciasCopy.Columns.Add(CostoUltimo)
        detTransferenciasCopy.Columns.Add(CostoPromedio)
        detTransferenciasCopy.Columns.Add(Total)
        detTransferenciasCopy.Columns.Add(vencimiento)
        detTransferenciasCopy.Columns.Add(Lote)

    End Sub
    ''' <summary>
    ''' Holds only branch codes; MakeDataSetCopy adds one row each time the sorted branch code
    ''' changes.
    ''' </summary>
    Private Sub MakeTableSuc()

        detTransferenciasSuc = New DataTable("detTransferenciasSuc")
        Dim CodSucursal As New DataColumn("CodSucursal", GetType(System.Int64))

        detTransferenciasSuc.Columns.Add(CodSucursal)

    End Sub

    ''' <summary>
    ''' Appends one row built from the Rep fields. Lin is the row count plus one, so numbering runs
    ''' 1, 2, 3 in insertion order. Rows are only ever appended here, so index fila - 1 addresses
    ''' the row just added. Conversion errors are caught and ignored.
    ''' </summary>
    Private Sub MakeDataSet()
        Try
            Dim fila, Columna As Int32
            Dim r As DataRow
            fila = detTransferencias.Rows.Count() + 1
            r = detTransferencias.NewRow
            r("Lin") = fila
            detTransferencias.Rows.Add(r)


            detTransferencias.Rows(fila - 1)("CodSucursal") = CodSucursalRep
            detTransferencias.Rows(fila - 1)("Sucursal") = SucursalRep
            detTransferencias.Rows(fila - 1)("CodProducto") = CodProductoRep
            detTransferencias.Rows(fila - 1)("Codigo") = CodigoRep
            detTransferencias.Rows(fila - 1)("Descripcion") = DescripcionRep
            detTransferencias.Rows(fila - 1)("Cantidad") = CantidadRep
            detTransferencias.Rows(fila - 1)("Saldo") = SaldoRep
            detTransferencias.Rows(fila - 1)("CostoUltimo") = CostoUltimoRep
            detTransferencias.Rows(fila - 1)("CostoPromedio") = CostoPromedioRep
            detTransferencias.Rows(fila - 1)("Total") = TotalRep
            detTransferencias.Rows(fila - 1)("CodProducto") = CodProductoRep
            detTransferencias.Rows(fila - 1)("Lote") = LoteRep
            detTransferencias.Rows(fila - 1)("vencimiento") = vencimientoRep
            detTransferencias.Rows(fila - 1)("ManejaVenc") = ManejaVencRep

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds detTransferenciasCopy and detTransferenciasSuc from scratch out of
    ''' detTransferencias sorted by branch. Example: view rows with branches 7, 5, 7 sort to 5, 7,
    ''' 7; Suc receives 5 and 7, and the copy gets Lin 1 to 3 in that sorted order. CodSucursal is
    ''' Int64, so branch 10 sorts after 9.
    ''' </summary>
    Private Sub MakeDataSetCopy()
        Dim Suc As String
        detTransferenciasSuc.Rows.Clear()
        detTransferenciasCopy.Rows.Clear()
        Dim dv As DataView = detTransferencias.DefaultView
        ' Sort is set on the table's shared DefaultView, so every later read of
        ' detTransferencias.DefaultView, including the loop below, sees the sorted order.
        dv.Sort = "CodSucursal"
        Dim fila As Int32

        For fila = 0 To detTransferencias.DefaultView.Count - 1
            ' The first row always starts a branch group; later rows start one only when their
            ' branch differs from the previous row's.
            If fila = 0 Then
                Suc = CType(detTransferencias.DefaultView(fila).Item("CODSUCURSAL"), String)
                Dim fila_det_Sucursal, Columna_Det_Sucursal As Int32
                Dim det_Sucursal As DataRow
                fila_det_Sucursal = detTransferenciasSuc.Rows.Count() + 1
                det_Sucursal = detTransferenciasSuc.NewRow
                detTransferenciasSuc.Rows.Add(det_Sucursal)
                detTransferenciasSuc.Rows(fila_det_Sucursal - 1)("CodSucursal") = Suc
            Else
                If Suc <> detTransferencias.DefaultView(fila).Item("CODSUCURSAL") Then
                    Suc = CType(detTransferencias.DefaultView(fila).Item("CODSUCURSAL"), String)
                    Dim fila_det_Sucursal, Columna_Det_Sucursal As Int32
                    Dim det_Sucursal As DataRow
                    fila_det_Sucursal = detTransferenciasSuc.Rows.Count() + 1
                    det_Sucursal = detTransferenciasSuc.NewRow
                    detTransferenciasSuc.Rows.Add(det_Sucursal)
                    detTransferenciasSuc.Rows(fila_det_Sucursal - 1)("CodSucursal") = Suc
                End If
            End If

            ' Each copied row gets a new 1-based Lin matching its sorted position, so the grid
            ' numbers run in branch order.
            Dim fila_Copy, Columna_Copy As Int32
            Dim detCopy As DataRow
            fila_Copy = detTransferenciasCopy.Rows.Count() + 1
            detCopy = detTransferenciasCopy.NewRow
            detCopy("Lin") = fila_Copy
            detTransferenciasCopy.Rows.Add(detCopy)
            detTransferenciasCopy.Rows(fila_Copy - 1)("CodSucursal") = detTransferencias.DefaultView(fila).Item("CodSucursal")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Sucursal") = detTransferencias.DefaultView(fila).Item("Sucursal")
            detTransferenciasCopy.Rows(fila_Copy - 1)("CodProducto") = detTransferencias.DefaultView(fila).Item("CodProducto")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Codigo") = detTransferencias.DefaultView(fila).Item("Codigo")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Descripcion") = detTransferencias.DefaultView(fila).Item("Descripcion")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Cantidad") = detTransferencias.DefaultView(fila).Item("Cantidad")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Saldo") = detTransferencias.DefaultView(fila).Item("Saldo")
            detTransferenciasCopy.Rows(fila_Copy - 1)("CostoUltimo") = detTransferencias.DefaultView(fila).Item("CostoUltimo")
            detTransferenciasCopy.Rows(fila_Copy - 1)("CostoPromedio") = detTransferencias.DefaultView(fila).Item("CostoPromedio")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Total") = detTransferencias.DefaultView(fila).Item("Total")
            detTransferenciasCopy.Rows(fila_Copy - 1)("CodProducto") = detTransferencias.DefaultView(fila).Item("CodProducto")
            detTransferenciasCopy.Rows(fila_Copy - 1)("Lote") = detTransferencias.DefaultView(fila).Item("Lote")
            detTransferenciasCopy.Rows(fila_Copy - 1)("vencimiento") = detTransferencias.DefaultView(fila).Item("vencimiento")
            detTransferenciasCopy.Rows(fila_Copy - 1)("ManejaVenc") = detTransferencias.DefaultView(fila).Item("ManejaVenc")
        Next

    End Sub
    ''' <summary>
    ''' Grid layout for the raw table. A width of 0 hides ManejaVenc, Vencimiento, Lote and
    ''' CostoPromedio, and the grid is made read-only. Clearing TableStyles first leaves exactly one
    ''' style bound.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tStyle As New DataGridTableStyle
        tStyle.MappingName = "detTransferencias"
        tStyle.AlternatingBackColor = Color.LightGray
        tStyle.AllowSorting = False

        Dim aColStyle As DataGridTextBoxColumn

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Lin"
        aColStyle.HeaderText = "Nº"
        aColStyle.Width = 50
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Sucursal"
        aColStyle.HeaderText = "Sucursal"
        aColStyle.Width = 120
        tStyle.GridColumnStyles.Add(aColStyle)


        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Codigo"
        aColStyle.HeaderText = "Codigo"
        aColStyle.Width = 90
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Descripcion"
        aColStyle.HeaderText = "Producto"
        aColStyle.Width = 250
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "ManejaVenc"
        aColStyle.HeaderText = "ManejaVenc"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Vencimiento"
        aColStyle.HeaderText = "Vcto"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Lote"
        aColStyle.HeaderText = "Lote"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Cantidad"
        aColStyle.HeaderText = "Cantidad."
        aColStyle.Width = 55
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Saldo"
        aColStyle.HeaderText = "Saldo."
        aColStyle.Width = 45
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "CostoUltimo"
        aColStyle.HeaderText = "Costo."
        aColStyle.Width = 65
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "CostoPromedio"
        aColStyle.HeaderText = "Costo Promedio."
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Total"
        aColStyle.HeaderText = "Sub Total."
        aColStyle.Width = 75
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)


        tStyle.SelectionBackColor = Color.PaleGreen

        Me.dgDetalle.ReadOnly = True

        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(tStyle)
    End Sub

    ''' <summary>
    ''' The layout matches MakeDataStyle but maps to detTransferenciasCopy, the table that
    ''' CargarReposicion binds to dgDetalle.
    ''' </summary>
    Private Sub MakeDataStyleCopy()

        Dim tStyle As New DataGridTableStyle
        tStyle.MappingName = "detTransferenciasCopy"
        tStyle.AlternatingBackColor = Color.LightGray
        tStyle.AllowSorting = False

        Dim aColStyle As DataGridTextBoxColumn

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Lin"
        aColStyle.HeaderText = "Nº"
        aColStyle.Width = 50
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Sucursal"
        aColStyle.HeaderText = "Sucursal"
        aColStyle.Width = 120
        tStyle.GridColumnStyles.Add(aColStyle)


        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Codigo"
        aColStyle.HeaderText = "Codigo"
        aColStyle.Width = 90
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Descripcion"
        aColStyle.HeaderText = "Producto"
        aColStyle.Width = 250
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "ManejaVenc"
        aColStyle.HeaderText = "ManejaVenc"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Vencimiento"
        aColStyle.HeaderText = "Vcto"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Lote"
        aColStyle.HeaderText = "Lote"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Cantidad"
        aColStyle.HeaderText = "Cantidad."
        aColStyle.Width = 55
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Saldo"
        aColStyle.HeaderText = "Saldo."
        aColStyle.Width = 45
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "CostoUltimo"
        aColStyle.HeaderText = "Costo."
        aColStyle.Width = 65
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "CostoPromedio"
        aColStyle.HeaderText = "Costo Promedio."
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Total"
        aColStyle.HeaderText = "Sub Total."
        aColStyle.Width = 75
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)


        tStyle.SelectionBackColor = Color.PaleGreen

        Me.dgDetalle.ReadOnly = True

        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(tStyle)
    End Sub
    ''' <summary>
    ''' Same allocation flow as CargarReposicion. The stock and demand queries have no ISNULL; an
    ''' empty demand string is taken as 0 at the check below; and every exception is caught without
    ''' a message.
    ''' </summary>
    Public Sub CargarReposicionORIGINAL()
        Dim Msg As String

        Dim Saldo, CantExceso, CantidadAcum, Cantidad, ExcesoAcumulado, SaldoRestante As Decimal
        Dim SaldoOrd As String
        Dim CodProducto As String
        Dim CostoUltimo, CostoPromedio, PlazoEntrega, TotalSinRedondeo, CantidadSinRedondeo, TotalRedondeo, TotalExceso, TotalDif As Decimal
        Dim CantProductoSocursal As String
        Dim dt, dtDetalleProducto As DataTable
        Dim TotalExcesoGeneral As Decimal
        Dim Manejavenc As String
        Dim TotalGeneral, SumaTotal, SaldoAcum, Diferencia, ExcesoSaldo As Decimal
        Dim resultado, Porcentaje As Decimal
        Dim Restante As Decimal
        Dim ResultadoPor, ExcesoTotal As Decimal

        Dim Suma, i As Int32

        Dim Lote As String
        Dim Vencimiento As String
        detTransferencias.Rows.Clear()
        Dim ManejaVencimiento As Int32 = 0
        Dim Diferimiento As Int32 = 0

        If FlatRadioButton1.Checked = True Then
            ManejaVencimiento = 0
        Else
            ManejaVencimiento = 1
        End If
        ' The third argument selects the mode: 0 when FlatRadioButton1 is checked, otherwise 1.
        dt = CType(JalvoTec.DsCargarDetalleSucursal(EmpCodigo, Me.TextBox4.Tag, ManejaVencimiento), DataTable)
        Dim fila_msgDetalle As Int32

        If dt.Rows.Count > 0 Then
            Try
                fila_msgDetalle = 0
                Dim k As Int32
                For k = 0 To dt.Rows.Count - 1
                    If k = 185 Then
                        Dim kk As String = "ll"
                    Else
                        conta = k
                    End If
                    PlazoEntrega = CType(dt.Rows(k).Item("PLAZOENTREGA"), Decimal)
                    Manejavenc = CType(dt.Rows(k).Item("MANEJAVENC"), String)
                    CodProducto = CType(dt.Rows(k).Item("CODPRODUCTO"), String)
                    CostoUltimo = CType(dt.Rows(k).Item("COSTOULTIMO"), Decimal)
                    CostoPromedio = CType(dt.Rows(k).Item("COSTOPROMEDIO"), Decimal)
                    ' The stock to distribute is the product's PRODUCTOSUCURSAL quantity at branch
                    ' 13.
                    CantExceso = CType(funcion.ExecuteScalar("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCURSAL = 13"), Decimal)
                    If ManejaVencimiento = 0 Then
                        ' Mode 0 totals CANTPEDIDO and mode 1 totals SALDO, over non-transferable
                        ' lines of this order, excluding branches 13, 20 and 19.
                        SaldoOrd = funcion.ExecuteScalar("SELECT SUM(CANTPEDIDO) FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION = " & Me.TextBox4.Tag & " AND CODPRODUCTO = " & CodProducto & " AND TRANSFERIBLE=0 AND CANTPEDIDO>0  AND CODSUCURSAL NOT IN (13,20,19)")
                    Else
                        SaldoOrd = funcion.ExecuteScalar("SELECT SUM(SALDO) FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION = " & Me.TextBox4.Tag & " AND CODPRODUCTO = " & CodProducto & " AND TRANSFERIBLE=0 AND SALDO > 0 AND CODSUCURSAL NOT IN (13,20,19)")
                    End If
                    If SaldoOrd = "" Then
                        Saldo = 0
                    Else
                        Saldo = CType(SaldoOrd, Decimal)
                    End If

                    If CantExceso > 0 Then
                        CantidadAcum = CantExceso

                        If CantExceso >= Saldo Then
                            Diferimiento = 1
                        Else
                            Diferimiento = 0
                        End If

                        dtDetalleProducto = CType(JalvoTec.DsRepDetalleProducto(Me.TextBox4.Tag, CType(CodProducto, Int64), ManejaVencimiento, Diferimiento, PlazoEntrega), DataTable)

                        ' Stock as a percentage of demand, rounded to one decimal; each branch
                        ' share below is floored, raised to at least 1 and capped at the branch's
                        ' own quantity.
                        TotalExcesoGeneral = (CantidadAcum * 100) / Saldo
                        TotalExcesoGeneral = Math.Round(TotalExcesoGeneral, 1)
                        ExcesoTotal = 0
                        Try
                            For i = 0 To dtDetalleProducto.Rows.Count - 1
                                codSucursal = CType(dtDetalleProducto.Rows(i).Item("CODSUCURSAL"), Int64)
                                Cantidad = CType(dtDetalleProducto.Rows(i).Item("CANTIDAD"), Decimal)
                                ExcesoSaldo = (Cantidad * TotalExcesoGeneral) / 100
                                ExcesoSaldo = Math.Floor(CDbl(ExcesoSaldo))
                                If ExcesoSaldo = 0 Then
                                    ExcesoSaldo = 1
                                Else
                                    If ExcesoSaldo > Cantidad Then
                                        ExcesoSaldo = Cantidad
                                    End If
                                End If

                                SaldoRestante = Cantidad - ExcesoSaldo
                                CodSucursalRep = CStr(codSucursal)
                                SucursalRep = CType(dtDetalleProducto.Rows(i).Item("SUCURSAL"), String)
                                CodProductoRep = CodProducto
                                DescripcionRep = CType(dt.Rows(k).Item("DESPRODUCTO"), String)
                                CodigoRep = CType(dt.Rows(k).Item("CODIGOBARRA"), String)
                                TxtMoneda2.Text = ExcesoSaldo
                                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                CantidadRep = TxtMoneda2.Text
                                TxtMoneda2.Text = SaldoRestante
                                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                SaldoRep = TxtMoneda2.Text
                                TxtMoneda1.Text = CType(dt.Rows(k).Item("COSTOULTIMO"), String)
                                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                CostoUltimoRep = TxtMoneda1.Text
                                TxtMoneda1.Text = CType(dt.Rows(k).Item("COSTOPROMEDIO"), String)
                                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                CostoPromedioRep = TxtMoneda1.Text
                                ManejaVencRep = Manejavenc
                                TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                TotalRep = TxtMoneda1.Text
                                LoteRep = ""
                                vencimientoRep = ""
                                Call MakeDataSet()
                                ExcesoTotal = ExcesoTotal + ExcesoSaldo
                                If ExcesoTotal >= CantidadAcum Then
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                    End If
                Next

                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                Call MakeDataSetCopy()
                Call MakeDataStyleCopy()

                Me.dgDetalle.DataSource = detTransferenciasCopy

                If detTransferenciasCopy.Rows.Count <> 0 Then
                    Dim row As Int32 = detTransferenciasCopy.Rows.Count - 1
                    Dim currcell As New DataGridCell(row, 0)
                    Me.dgDetalle.CurrentCell = currcell
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If
                Call MakeTotales()
            Catch ex As Exception
            End Try
        Else
            MsgBox("No se pudo procesar. Verifique!!!")
        End If
    End Sub
    ''' <summary>
    ''' For each product returned by DsCargarDetalleSucursal, takes the stock at branch 13 and
    ''' divides it among branches in proportion to how much of the order's pending demand that stock
    ''' covers. It fills detTransferencias, builds the sorted copy, binds it to dgDetalle and
    ''' updates the totals. An error in one product skips the rest of that product only, while an
    ''' error outside the product loop clears both tables.
    ''' </summary>
    Public Sub CargarReposicion()
        Dim Msg As String

        Dim Saldo, CantExceso, CantidadAcum, Cantidad, ExcesoAcumulado, SaldoRestante As Decimal
        Dim SaldoOrd As String
        Dim CodProducto As String
        Dim CostoUltimo, CostoPromedio, PlazoEntrega, TotalSinRedondeo, CantidadSinRedondeo, TotalRedondeo, TotalExceso, TotalDif As Decimal
        Dim CantProductoSocursal As String
        Dim dt, dtDetalleProducto As DataTable
        Dim TotalExcesoGeneral As Decimal
        Dim Manejavenc As String
        Dim TotalGeneral, SumaTotal, SaldoAcum, Diferencia, ExcesoSaldo As Decimal
        Dim resultado, Porcentaje As Decimal
        Dim Restante As Decimal
        Dim ResultadoPor, ExcesoTotal As Decimal

        Dim Suma, i As Int32

        Dim Lote As String
        Dim Vencimiento As String
        detTransferencias.Rows.Clear()
        Dim ManejaVencimiento As Int32 = 0
        Dim Diferimiento As Int32 = 0

        ' The mode decides both which rows the detail query returns and whether pending demand is
        ' measured by CANTPEDIDO (0) or SALDO (1).
        If FlatRadioButton1.Checked = True Then
            ManejaVencimiento = 0
        Else
            ManejaVencimiento = 1
        End If
        dt = CType(JalvoTec.DsCargarDetalleSucursal(EmpCodigo, Me.TextBox4.Tag, ManejaVencimiento), DataTable)
        Dim fila_msgDetalle As Int32

        If dt.Rows.Count > 0 Then
            Try
                fila_msgDetalle = 0
                Dim k As Int32
                For k = 0 To dt.Rows.Count - 1
                    ' Columns read from each product row: PLAZOENTREGA, MANEJAVENC, CODPRODUCTO,
                    ' COSTOULTIMO and COSTOPROMEDIO here, and DESPRODUCTO and CODIGOBARRA when
                    ' rows are built.
                    PlazoEntrega = CType(dt.Rows(k).Item("PLAZOENTREGA"), Decimal)
                    Manejavenc = CType(dt.Rows(k).Item("MANEJAVENC"), String)
                    CodProducto = CType(dt.Rows(k).Item("CODPRODUCTO"), String)
                    CostoUltimo = CType(dt.Rows(k).Item("COSTOULTIMO"), Decimal)
                    CostoPromedio = CType(dt.Rows(k).Item("COSTOPROMEDIO"), Decimal)
                    If CodProducto = 2183 Then
                        Dim kk As String = "ll"
                    Else
                        conta = k
                    End If
                    ' Stock available at branch 13; ISNULL turns a NULL quantity into 0, so such
                    ' products are skipped by the CantExceso > 0 test.
                    CantExceso = CType(funcion.ExecuteScalar("SELECT ISNULL(CANTIDAD,0) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CodProducto & " AND CODSUCURSAL = " & 13), Decimal)
                    If ManejaVencimiento = 0 Then
                        ' Pending demand over the other branches. ISNULL(SUM(..),0) makes an empty
                        ' match return 0 rather than NULL; mode 0 counts lines with CANTPEDIDO > 0
                        ' and mode 1 lines with SALDO > 0.
                        SaldoOrd = funcion.ExecuteScalar("SELECT ISNULL(SUM(CANTPEDIDO),0) FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION = " & Me.TextBox4.Tag & " AND CODPRODUCTO = " & CodProducto & " AND TRANSFERIBLE=0 AND CANTPEDIDO>0  AND CODSUCURSAL NOT IN (13,20,19)")
                    Else
                        SaldoOrd = funcion.ExecuteScalar("SELECT ISNULL(SUM(SALDO),0) FROM ORDENREPOSICIONDETSUCURSAL WHERE CODREPOSICION = " & Me.TextBox4.Tag & " AND CODPRODUCTO = " & CodProducto & " AND TRANSFERIBLE=0 AND SALDO > 0 AND CODSUCURSAL NOT IN (13,20,19)")
                    End If
                    If SaldoOrd = "" Then
                        Saldo = 0
                    Else
                        Saldo = CType(SaldoOrd, Decimal)
                    End If

                    ' Products with no stock at branch 13 produce no rows at all.
                    If CantExceso > 0 Then
                        CantidadAcum = CantExceso
                        ' Diferimiento is 1 when the stock covers the whole demand, e.g. stock 150
                        ' against demand 100, and 0 otherwise. It is passed to
                        ' DsRepDetalleProducto along with the delivery time.
                        If CantExceso >= Saldo Then Diferimiento = 1 Else Diferimiento = 0

                        ' Branch rows for this product, each with CODSUCURSAL, SUCURSAL and
                        ' CANTIDAD. Shares are handed out in the order returned, so when stock
                        ' runs out, the earlier rows are the ones served.
                        dtDetalleProducto = CType(JalvoTec.DsRepDetalleProducto(Me.TextBox4.Tag, CType(CodProducto, Int64), ManejaVencimiento, Diferimiento, PlazoEntrega), DataTable)

                        ' Coverage percentage, e.g. stock 30 against demand 120 gives 25.0, and
                        ' stock 150 against 100 gives 150.0. With no demand it is 0, so every
                        ' branch falls to the minimum share of 1 below.
                        If Saldo > 0 Then
                            TotalExcesoGeneral = Math.Round((CantidadAcum * 100) / Saldo, 1)
                        Else
                            TotalExcesoGeneral = 0
                        End If

                        ' Running total of units handed out for this product, compared after each
                        ' row with the available stock.
                        ExcesoTotal = 0
                        Try
                            For i = 0 To dtDetalleProducto.Rows.Count - 1
                                codSucursal = CType(dtDetalleProducto.Rows(i).Item("CODSUCURSAL"), Int64)
                                Cantidad = CType(dtDetalleProducto.Rows(i).Item("CANTIDAD"), Decimal)
                                ' Share = floor(branch quantity × percentage / 100). At 25.0%, a
                                ' branch asking 10 gets floor(2.5) = 2; a branch asking 3 gets
                                ' floor(0.75) = 0.
                                ExcesoSaldo = Math.Floor(CDbl((Cantidad * TotalExcesoGeneral) / 100))

                                ' A zero share is raised to 1 so every served branch gets
                                ' something, and a share above the request is capped. At 150%, a
                                ' request of 10 gives 15, which is cut to 10.
                                If ExcesoSaldo = 0 Then ExcesoSaldo = 1 Else If ExcesoSaldo > Cantidad Then ExcesoSaldo = Cantidad

                                ' What the branch still lacks after this share; e.g. 10 requested
                                ' and 2 assigned leaves 8, shown in the Saldo column.
                                SaldoRestante = Cantidad - ExcesoSaldo
                                CodSucursalRep = CStr(codSucursal)
                                SucursalRep = CType(dtDetalleProducto.Rows(i).Item("SUCURSAL"), String)
                                CodProductoRep = CodProducto
                                DescripcionRep = CType(dt.Rows(k).Item("DESPRODUCTO"), String)
                                CodigoRep = CType(dt.Rows(k).Item("CODIGOBARRA"), String)
                                ' Quantities go through TxtMoneda2 (set Text, call TextoSQL, read
                                ' Text back), so the stored strings follow that control's decimal
                                ' setting. Costs and totals go through TxtMoneda1 in the same way.
                                TxtMoneda2.Text = ExcesoSaldo
                                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                CantidadRep = TxtMoneda2.Text
                                TxtMoneda2.Text = SaldoRestante
                                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                SaldoRep = TxtMoneda2.Text
                                TxtMoneda1.Text = CType(dt.Rows(k).Item("COSTOULTIMO"), String)
                                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                CostoUltimoRep = TxtMoneda1.Text
                                TxtMoneda1.Text = CType(dt.Rows(k).Item("COSTOPROMEDIO"), String)
                                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                CostoPromedioRep = TxtMoneda1.Text
                                ManejaVencRep = Manejavenc
                                ' Line total = assigned quantity × last cost, computed from the
                                ' formatted strings; e.g. 2 units at 150.5 give 301.
                                TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                TotalRep = TxtMoneda1.Text
                                LoteRep = ""
                                vencimientoRep = ""
                                ' MakeDataSet reads all the Rep fields set above, so each of them
                                ' must be assigned before this call.
                                Call MakeDataSet()
                                ' Stops serving branches once the handed-out total reaches the
                                ' stock. E.g. stock 5 with shares 2, 2, 1 stops after the third
                                ' branch, and the remaining branches get nothing for this product.
                                ExcesoTotal = ExcesoTotal + ExcesoSaldo
                                If ExcesoTotal >= CantidadAcum Then
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                    End If
                Next

                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                ' The sorted copy and its style must exist before binding, because the grid picks
                ' its style by the bound table's name.
                Call MakeDataSetCopy()
                Call MakeDataStyleCopy()

                Me.dgDetalle.DataSource = detTransferenciasCopy

                ' Selects the last row when there is data; with no rows, the style and binding are
                ' removed so the grid shows nothing.
                If detTransferenciasCopy.Rows.Count <> 0 Then
                    Dim row As Int32 = detTransferenciasCopy.Rows.Count - 1
                    Dim currcell As New DataGridCell(row, 0)
                    Me.dgDetalle.CurrentCell = currcell
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If
                Call MakeTotales()
            Catch ex As Exception
                detTransferencias.Rows.Clear()
                detTransferenciasCopy.Rows.Clear()
                MsgBox("No se pudo procesar. Verifique!!! " & ex.Message)
            End Try
        Else
            MsgBox("No se pudo procesar. Verifique!!!")
        End If
    End Sub


    Public Function SortedDataTable(ByVal _dt As DataTable, ByVal _criterio As String) As DataTable

    End Function
    ''' <summary>
    ''' Reads the DECIMALES setting of currency 1. When it is anything but "0", TxtMoneda4 and
    ''' TxtMoneda1 use CANDECIMALESIMPORTE; otherwise only TxtMoneda2 is set to 0 decimals.
    ''' Quantities formatted through TxtMoneda2 therefore lose decimals in that case.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", 1, EmpCodigo) <> "0" Then
            TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub
    ''' <summary>
    ''' Loads the selling rates of currency 1 for Fecha2 into TxtMoneda1 and TxtMoneda2.
    ''' GenerarTransferenciaAut calls it after the envio detail is written, so the transfer receives
    ''' these rates, while the envio header got the box values present before the call.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try

            ' Starting values. They are cleared again when the rate query throws.
            Me.TxtMoneda1.Text = "1"
            Me.TxtMoneda2.Text = "1400"

            Call DecimalCotizacion()

            Dim dt As New DataSet
            dt = funcion.Moneda_Cotizacion(EmpCodigo, 1, Fecha2.FechaCadena)

            ' Binding to Table.Cotizacion1Venta and Cotizacion2Venta copies the first returned row
            ' into each box's Text. The bindings are cleared again right after formatting, so
            ' later edits to the boxes are not written back to the DataSet.
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()

            Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion1Venta"))
            Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dt, "Table.Cotizacion2Venta"))

            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()


        Catch
            ' Any failure empties both boxes, so the Finally check below shows the missing-rate
            ' message.
            Me.TxtMoneda1.TextoSQL("")
            Me.TxtMoneda2.TextoSQL("")
        Finally
            ' Either box being empty means no usable rate for the date; the message names the date
            ' string used in the lookup.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Dim msg As String = "No existe una cotización cargada para la fecha " + Fecha2.FechaCadena + " , por favor ingrese una"
                Mensaje(msg)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sums the string Total columns by converting each to Decimal, e.g. "301" and "120" give 421.
    ''' The sum of detTransferencias goes to TxtMoneda4 and the lot-level table's sum to TxtMoneda2.
    ''' The copy holds the same rows as detTransferencias, so its total is the same.
    ''' </summary>
    Private Sub MakeTotales()
        Dim total, SUMA As Decimal
        Dim cont As Int32
        Dim TotalGeneral, SumaTotal, SumatotalVenc, totalVenc As Decimal

        For cont = 1 To detTransferencias.Rows.Count()
            total = CType(detTransferencias.Rows(cont - 1)("Total"), Decimal)
            SumaTotal = SumaTotal + total
        Next

        For cont = 1 To detTransferenciasVenc.Rows.Count()
            totalVenc = CType(detTransferenciasVenc.Rows(cont - 1)("Total"), Decimal)
            SumatotalVenc = SumatotalVenc + totalVenc
        Next

        TxtMoneda4.Text = SumaTotal
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda2.Text = SumatotalVenc
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
    End Sub
    ''' <summary>
    ''' Lot-level total only; TxtMoneda2 is also made visible, since it shows this total.
    ''' </summary>
    Private Sub MakeTotaleVenc()
        Dim total, SUMA As Decimal
        Dim cont As Int32
        Dim TotalGeneral, SumaTotal As Decimal

        For cont = 1 To detTransferenciasVenc.Rows.Count()
            total = CType(detTransferenciasVenc.Rows(cont - 1)("Total"), Decimal)
            SumaTotal = SumaTotal + total
        Next

        TxtMoneda2.Text = SumaTotal
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda2.Visible = True
    End Sub
    ''' <summary>
    ''' Panel1 and Panel2 are shown one at a time; this link switches to Panel1, and LinkLabel2
    ''' switches back.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.Panel1.Visible = True
        Me.Panel2.Visible = False
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.Panel2.Visible = True
        Me.Panel1.Visible = False

    End Sub
    ''' <summary>
    ''' Same columns as the other detail tables, except CodSucursal, which is a string here.
    ''' </summary>
    Private Sub MakeTableDetVenc()

        detTransferenciasVenc = New DataTable("detTransferenciasVenc")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodSucursal As New DataColumn("CodSucursal", GetType(System.String))
        Dim Sucursal As New DataColumn("Sucursal", GetType(System.String))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim ManejaVenc As New DataColumn("ManejaVenc", GetType(System.String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Saldo As New DataColumn("Saldo", GetType(System.String))
        Dim CostoUltimo As New DataColumn("CostoUltimo", GetType(System.String))
        Dim CostoPromedio As New DataColumn("CostoPromedio", GetType(System.String))
        Dim Total As New DataColumn("Total", GetType(System.String))
        Dim vencimiento As New DataColumn("vencimiento", GetType(System.String))
        Dim Lote As New DataColumn("Lote", GetType(System.String))

        detTransferenciasVenc.Columns.Add(Lin)
        detTransferenciasVenc.Columns.Add(CodSucursal)
        detTransferenciasVenc.Columns.Add(Sucursal)
        detTransferenciasVenc.Columns.Add(Descripcion)
        detTransferenciasVenc.Columns.Add(CodProducto)
        detTransferenciasVenc.Columns.Add(Codigo)
        detTransferenciasVenc.Columns.Add(ManejaVenc)
        detTransferenciasVenc.Columns.Add(Cantidad)
        detTransferenciasVenc.Columns.Add(Saldo)
        detTransferenciasVenc.Columns.Add(CostoUltimo)
        detTransferenciasVenc.Columns.Add(CostoPromedio)
        detTransferenciasVenc.Columns.Add(Total)
        detTransferenciasVenc.Columns.Add(vencimiento)
        detTransferenciasVenc.Columns.Add(Lote)

    End Sub

    ''' <summary>
    ''' Appends one lot-level row from the Rep fields, numbering Lin from 1 like MakeDataSet, but
    ''' without a Try, so a conversion error reaches the caller.
    ''' </summary>
    Private Sub MakeDataSetDetSucursalVenc()
        Dim fila, Columna As Int32
        Dim r As DataRow
        fila = detTransferenciasVenc.Rows.Count() + 1
        r = detTransferenciasVenc.NewRow
        r("Lin") = fila
        detTransferenciasVenc.Rows.Add(r)
        detTransferenciasVenc.Rows(fila - 1)("CodSucursal") = CodSucursalRep
        detTransferenciasVenc.Rows(fila - 1)("Sucursal") = SucursalRep
        detTransferenciasVenc.Rows(fila - 1)("CodProducto") = CodProductoRep
        detTransferenciasVenc.Rows(fila - 1)("Codigo") = CodigoRep
        detTransferenciasVenc.Rows(fila - 1)("Descripcion") = DescripcionRep
        detTransferenciasVenc.Rows(fila - 1)("Cantidad") = CantidadRep
        detTransferenciasVenc.Rows(fila - 1)("Saldo") = SaldoRep
        detTransferenciasVenc.Rows(fila - 1)("CostoUltimo") = CostoUltimoRep
        detTransferenciasVenc.Rows(fila - 1)("CostoPromedio") = CostoPromedioRep
        detTransferenciasVenc.Rows(fila - 1)("Total") = TotalRep
        detTransferenciasVenc.Rows(fila - 1)("CodProducto") = CodProductoRep
        detTransferenciasVenc.Rows(fila - 1)("Lote") = LoteRep
        detTransferenciasVenc.Rows(fila - 1)("vencimiento") = vencimientoRep
        detTransferenciasVenc.Rows(fila - 1)("ManejaVenc") = ManejaVencRep
    End Sub

    ''' <summary>
    ''' Layout for dgVenc. Unlike the other two layouts, the expiry date and lot columns are visible
    ''' here; ManejaVenc and CostoPromedio stay hidden with width 0.
    ''' </summary>
    Private Sub MakeDataStyleDetSucursalVenc()

        Dim tStyle As New DataGridTableStyle
        tStyle.MappingName = "detTransferenciasVenc"
        tStyle.AlternatingBackColor = Color.LightGray
        tStyle.AllowSorting = False

        Dim aColStyle As DataGridTextBoxColumn

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Lin"
        aColStyle.HeaderText = "Nº"
        aColStyle.Width = 40
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Sucursal"
        aColStyle.HeaderText = "Sucursal"
        aColStyle.Width = 110
        tStyle.GridColumnStyles.Add(aColStyle)


        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Codigo"
        aColStyle.HeaderText = "Codigo"
        aColStyle.Width = 90
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Descripcion"
        aColStyle.HeaderText = "Producto"
        aColStyle.Width = 230
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "ManejaVenc"
        aColStyle.HeaderText = "ManejaVenc"
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Vencimiento"
        aColStyle.HeaderText = "Vcto"
        aColStyle.Width = 65
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Lote"
        aColStyle.HeaderText = "Lote"
        aColStyle.Width = 30
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Cantidad"
        aColStyle.HeaderText = "Cantidad."
        aColStyle.Width = 55
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Saldo"
        aColStyle.HeaderText = "Saldo."
        aColStyle.Width = 45
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "CostoUltimo"
        aColStyle.HeaderText = "Costo."
        aColStyle.Width = 65
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "CostoPromedio"
        aColStyle.HeaderText = "Costo Promedio."
        aColStyle.Width = 0
        tStyle.GridColumnStyles.Add(aColStyle)

        aColStyle = New DataGridTextBoxColumn
        aColStyle.MappingName = "Total"
        aColStyle.HeaderText = "Sub Total."
        aColStyle.Width = 75
        aColStyle.Alignment = HorizontalAlignment.Right
        tStyle.GridColumnStyles.Add(aColStyle)


        tStyle.SelectionBackColor = Color.PaleGreen

        Me.dgVenc.ReadOnly = True

        Me.dgVenc.TableStyles.Clear()
        Me.dgVenc.TableStyles.Add(tStyle)

    End Sub
    ''' <summary>
    ''' Splits each row of detTransferenciasCopy across the dated stock rows of branch 13 into
    ''' detTransferenciasVenc, with the same lot walk as CargarReposicionDetSucursal. It reads the
    ''' saldo from detTransferencias instead of the copy, and its Finally always rebuilds and binds
    ''' dgVenc.
    ''' </summary>
    Public Sub CargarReposicionDetSucursalORIGINAL()
        Dim Msg As String
        detTransferenciasVenc.Rows.Clear()
        Dim resultado, Cantidad, CantidadAdr, SaldoRestante, SaldoAdr, CantAcumulado, Asignado, AsignadoAcumulado As Decimal
        Dim CodProducto As Int32
        Dim Vencimiento, Lote As String
        Dim SaldoOrd As String
        Dim dt As DataTable
        Dim TotalExcesoGeneral, fila_msgDetalle, SaldoInicial As Decimal

        Try
            If detTransferenciasCopy.Rows.Count > 0 Then
                Dim k As Int32
                For k = 0 To detTransferenciasCopy.Rows.Count - 1
                    CodProducto = CType(detTransferenciasCopy.Rows(k).Item("CODPRODUCTO"), Int32)
                    If CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), Decimal) = 1 And CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), Decimal) > 0 Then
                        AsignadoAcumulado = 0
                        Asignado = 0
                        SaldoInicial = 0
                        Cantidad = CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), Decimal)
                        dt = CType(JalvoTec.DsDetalleStkSucursalVenc(13, CodProducto, 1), DataTable)
                        Dim r As Int32
                        For r = 0 To dt.Rows.Count - 1
                            CantAcumulado = 0
                            Asignado = 0

                            CantidadAdr = CType(dt.Rows(r).Item("CANTIDADAREPARTIR"), Decimal)
                            Vencimiento = CType(dt.Rows(r).Item("FECHAVCTO"), String)
                            Lote = CType(dt.Rows(r).Item("LOTE"), String)


                            CantidadAdr = CantidadAdr - CantAcumulado
                            If CantidadAdr > 0 Then
                                If SaldoInicial > 0 Then
                                    Cantidad = SaldoInicial
                                End If
                                SaldoAdr = CantidadAdr
                                If SaldoAdr >= Cantidad Then

                                    SaldoOrd = CType(detTransferencias.Rows(k).Item("SALDO"), String)

                                    CodSucursalRep = CType(detTransferenciasCopy.Rows(k).Item("CODSUCURSAL"), String)
                                    SucursalRep = CType(detTransferenciasCopy.Rows(k).Item("SUCURSAL"), String)
                                    CodProductoRep = CStr(CodProducto)
                                    DescripcionRep = CType(detTransferenciasCopy.Rows(k).Item("DESCRIPCION"), String)
                                    CodigoRep = CType(detTransferenciasCopy.Rows(k).Item("CODIGO"), String)
                                    TxtMoneda2.Text = Cantidad
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    CantidadRep = TxtMoneda2.Text
                                    TxtMoneda2.Text = SaldoOrd
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    SaldoRep = TxtMoneda2.Text
                                    CostoUltimoRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOULTIMO"), String)
                                    CostoPromedioRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOPROMEDIO"), String)
                                    ManejaVencRep = CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), String)
                                    TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                    TotalRep = TxtMoneda1.Text
                                    LoteRep = Lote
                                    vencimientoRep = Vencimiento
                                    Call MakeDataSetDetSucursalVenc()
                                    Asignado = Asignado + Cantidad


                                Else
                                    CodSucursalRep = CType(detTransferenciasCopy.Rows(k).Item("CODSUCURSAL"), String)
                                    SucursalRep = CType(detTransferenciasCopy.Rows(k).Item("SUCURSAL"), String)
                                    CodProductoRep = CStr(CodProducto)
                                    DescripcionRep = CType(detTransferenciasCopy.Rows(k).Item("DESCRIPCION"), String)
                                    CodigoRep = CType(detTransferenciasCopy.Rows(k).Item("CODIGO"), String)
                                    TxtMoneda2.Text = SaldoAdr
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    CantidadRep = TxtMoneda2.Text
                                    TxtMoneda2.Text = CType(detTransferencias.Rows(k).Item("SALDO"), String)
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    SaldoRep = TxtMoneda2.Text
                                    CostoUltimoRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOULTIMO"), String)
                                    TxtMoneda1.Text = CType(detTransferenciasCopy.Rows(k).Item("COSTOPROMEDIO"), String)
                                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                    CostoPromedioRep = TxtMoneda1.Text
                                    ManejaVencRep = CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), String)
                                    TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                    TotalRep = TxtMoneda1.Text
                                    LoteRep = Lote
                                    vencimientoRep = Vencimiento
                                    Call MakeDataSetDetSucursalVenc()
                                    Asignado = Asignado + SaldoAdr
                                    SaldoInicial = Cantidad - SaldoAdr
                                End If

                                AsignadoAcumulado = AsignadoAcumulado + Asignado
                                Cantidad = CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), Decimal)
                                If AsignadoAcumulado = Cantidad Then
                                    Exit For
                                End If
                            End If
                        Next

                    Else
                        CodSucursalRep = CType(detTransferenciasCopy.Rows(k).Item("CODSUCURSAL"), String)
                        SucursalRep = CType(detTransferenciasCopy.Rows(k).Item("SUCURSAL"), String)
                        CodProductoRep = CStr(CodProducto)
                        DescripcionRep = CType(detTransferenciasCopy.Rows(k).Item("DESCRIPCION"), String)
                        CodigoRep = CType(detTransferenciasCopy.Rows(k).Item("CODIGO"), String)
                        TxtMoneda2.Text = CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), String)
                        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                        CantidadRep = TxtMoneda2.Text
                        TxtMoneda2.Text = CType(detTransferenciasCopy.Rows(k).Item("SALDO"), String)
                        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                        SaldoRep = TxtMoneda2.Text
                        CostoUltimoRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOULTIMO"), String)
                        TxtMoneda1.Text = CType(detTransferenciasCopy.Rows(k).Item("COSTOPROMEDIO"), String)
                        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                        CostoPromedioRep = TxtMoneda1.Text
                        ManejaVencRep = CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), String)
                        TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                        TotalRep = TxtMoneda1.Text
                        LoteRep = ""
                        vencimientoRep = ""
                        Call MakeDataSetDetSucursalVenc()
                    End If
                Next
            Else
                MsgBox("No se pudo procesar. Verifique!!!")
            End If
        Finally
            Call MakeDataStyleDetSucursalVenc()
            Call MakeTotaleVenc()
            Me.dgVenc.DataSource = detTransferenciasVenc
            conta = conta

            If detTransferenciasVenc.Rows.Count <> 0 Then
                Dim row As Int32 = detTransferenciasVenc.Rows.Count - 1
                Dim currcell As New DataGridCell(row, 0)
                Me.dgVenc.CurrentCell = currcell
            Else
                Me.dgVenc.TableStyles.Clear()
                Me.dgVenc.DataSource = Nothing
            End If
            Me.cmdAnular.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Expands each distributed row into lot lines. Rows whose MANEJAVENC is 1 and whose quantity
    ''' is positive are spread over the stock rows that DsDetalleStkSucursalVenc returns for branch
    ''' 13, in that order. Any other row is copied as a single line with blank lot and date.
    ''' </summary>
    Public Sub CargarReposicionDetSucursal()
        Dim Msg As String
        detTransferenciasVenc.Rows.Clear()
        Dim resultado, Cantidad, CantidadAdr, SaldoRestante, SaldoAdr, CantAcumulado, Asignado, AsignadoAcumulado As Decimal
        Dim CodProducto As Int32
        Dim Vencimiento, Lote As String
        Dim SaldoOrd As String
        Dim dt As DataTable
        Dim TotalExcesoGeneral, fila_msgDetalle, SaldoInicial As Decimal

        Try
            If detTransferenciasCopy.Rows.Count > 0 Then
                Dim k As Int32
                For k = 0 To detTransferenciasCopy.Rows.Count - 1
                    CodProducto = CType(detTransferenciasCopy.Rows(k).Item("CODPRODUCTO"), Int32)
                    ' The CType to Decimal requires MANEJAVENC and CANTIDAD to hold numeric
                    ' strings.
                    If CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), Decimal) = 1 And CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), Decimal) > 0 Then
                        AsignadoAcumulado = 0
                        Asignado = 0
                        SaldoInicial = 0
                        ' Cantidad is what this lot must still cover. SaldoInicial carries the
                        ' remainder after a partly used lot, and AsignadoAcumulado is the running
                        ' total compared against the row's full quantity.
                        Cantidad = CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), Decimal)
                        dt = CType(JalvoTec.DsDetalleStkSucursalVenc(13, CodProducto, 1), DataTable)
                        Dim r As Int32
                        For r = 0 To dt.Rows.Count - 1
                            CantAcumulado = 0
                            Asignado = 0

                            CantidadAdr = CType(dt.Rows(r).Item("CANTIDADAREPARTIR"), Decimal)
                            Vencimiento = CType(dt.Rows(r).Item("FECHAVCTO"), String)
                            Lote = CType(dt.Rows(r).Item("LOTE"), String)


                            CantidadAdr = CantidadAdr - CantAcumulado
                            ' A lot with no quantity left is skipped without touching the totals.
                            If CantidadAdr > 0 Then
                                If SaldoInicial > 0 Then
                                    Cantidad = SaldoInicial
                                End If
                                SaldoAdr = CantidadAdr
                                ' If the lot covers the remainder, one line takes it all;
                                ' otherwise the whole lot is taken and the rest carries to the
                                ' next lot. Example, need 10 with lots of 4, 3 and 8: the lines
                                ' are 4 (rest 6), 3 (rest 3), then 3, and the total 10 ends the
                                ' loop.
                                If SaldoAdr >= Cantidad Then

                                    SaldoOrd = CType(detTransferenciasCopy.Rows(k).Item("SALDO"), String)

                                    CodSucursalRep = CType(detTransferenciasCopy.Rows(k).Item("CODSUCURSAL"), String)
                                    SucursalRep = CType(detTransferenciasCopy.Rows(k).Item("SUCURSAL"), String)
                                    CodProductoRep = CStr(CodProducto)
                                    DescripcionRep = CType(detTransferenciasCopy.Rows(k).Item("DESCRIPCION"), String)
                                    CodigoRep = CType(detTransferenciasCopy.Rows(k).Item("CODIGO"), String)
                                    TxtMoneda2.Text = Cantidad
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    CantidadRep = TxtMoneda2.Text
                                    TxtMoneda2.Text = SaldoOrd
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    SaldoRep = TxtMoneda2.Text
                                    CostoUltimoRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOULTIMO"), String)
                                    CostoPromedioRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOPROMEDIO"), String)
                                    ManejaVencRep = CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), String)
                                    TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                    TotalRep = TxtMoneda1.Text
                                    LoteRep = Lote
                                    vencimientoRep = Vencimiento
                                    Call MakeDataSetDetSucursalVenc()
                                    Asignado = Asignado + Cantidad


                                Else
                                    CodSucursalRep = CType(detTransferenciasCopy.Rows(k).Item("CODSUCURSAL"), String)
                                    SucursalRep = CType(detTransferenciasCopy.Rows(k).Item("SUCURSAL"), String)
                                    CodProductoRep = CStr(CodProducto)
                                    DescripcionRep = CType(detTransferenciasCopy.Rows(k).Item("DESCRIPCION"), String)
                                    CodigoRep = CType(detTransferenciasCopy.Rows(k).Item("CODIGO"), String)
                                    TxtMoneda2.Text = SaldoAdr
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    CantidadRep = TxtMoneda2.Text
                                    TxtMoneda2.Text = CType(detTransferenciasCopy.Rows(k).Item("SALDO"), String)
                                    TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                                    SaldoRep = TxtMoneda2.Text
                                    CostoUltimoRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOULTIMO"), String)
                                    TxtMoneda1.Text = CType(detTransferenciasCopy.Rows(k).Item("COSTOPROMEDIO"), String)
                                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                    CostoPromedioRep = TxtMoneda1.Text
                                    ManejaVencRep = CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), String)
                                    TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                                    TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                                    TotalRep = TxtMoneda1.Text
                                    LoteRep = Lote
                                    vencimientoRep = Vencimiento
                                    Call MakeDataSetDetSucursalVenc()
                                    Asignado = Asignado + SaldoAdr
                                    ' Remainder for the next lot; the next iteration uses it
                                    ' instead of the full quantity.
                                    SaldoInicial = Cantidad - SaldoAdr
                                End If

                                AsignadoAcumulado = AsignadoAcumulado + Asignado
                                ' Cantidad is reset to the full row quantity so the exit test
                                ' compares the accumulated total against it. If the lots run out
                                ' first, the lines sum to less than that quantity.
                                Cantidad = CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), Decimal)
                                If AsignadoAcumulado = Cantidad Then
                                    Exit For
                                End If
                            End If
                        Next

                    Else
                        CodSucursalRep = CType(detTransferenciasCopy.Rows(k).Item("CODSUCURSAL"), String)
                        SucursalRep = CType(detTransferenciasCopy.Rows(k).Item("SUCURSAL"), String)
                        CodProductoRep = CStr(CodProducto)
                        DescripcionRep = CType(detTransferenciasCopy.Rows(k).Item("DESCRIPCION"), String)
                        CodigoRep = CType(detTransferenciasCopy.Rows(k).Item("CODIGO"), String)
                        TxtMoneda2.Text = CType(detTransferenciasCopy.Rows(k).Item("CANTIDAD"), String)
                        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                        CantidadRep = TxtMoneda2.Text
                        TxtMoneda2.Text = CType(detTransferenciasCopy.Rows(k).Item("SALDO"), String)
                        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                        SaldoRep = TxtMoneda2.Text
                        CostoUltimoRep = CType(detTransferenciasCopy.Rows(k).Item("COSTOULTIMO"), String)
                        TxtMoneda1.Text = CType(detTransferenciasCopy.Rows(k).Item("COSTOPROMEDIO"), String)
                        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                        CostoPromedioRep = TxtMoneda1.Text
                        ManejaVencRep = CType(detTransferenciasCopy.Rows(k).Item("MANEJAVENC"), String)
                        TxtMoneda1.Text = CDbl(CantidadRep) * CDbl(CostoUltimoRep)
                        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                        TotalRep = TxtMoneda1.Text
                        LoteRep = ""
                        vencimientoRep = ""
                        Call MakeDataSetDetSucursalVenc()
                    End If
                Next
            Else
                MsgBox("No se pudo procesar. Verifique!!!")
            End If
        Finally
            Call MakeDataStyleDetSucursalVenc()
            Call MakeTotaleVenc()
            Me.dgVenc.DataSource = detTransferenciasVenc
            conta = conta

            If detTransferenciasVenc.Rows.Count <> 0 Then
                Dim row As Int32 = detTransferenciasVenc.Rows.Count - 1
                Dim currcell As New DataGridCell(row, 0)
                Me.dgVenc.CurrentCell = currcell
            Else
                Me.dgVenc.TableStyles.Clear()
                Me.dgVenc.DataSource = Nothing
            End If
            Me.cmdAnular.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Sorts the shared default view of detTransferencias by branch, as MakeDataSetCopy also does.
    ''' </summary>
    Private Sub OrdenarDt()
        Dim dv As DataView = detTransferencias.DefaultView
        dv.Sort = "CodSucursal"
    End Sub
    ''' <summary>
    ''' Writes the envio detail: for each row of the new envio, the row's CANTIDAD is covered from
    ''' branch 13's stock rows through InsertarEnvioRepDet. Each stock row is first reduced by what
    ''' this envio already used of the same product (and the same date when MANEJAVENC is 1). Any
    ''' failure sets BanEnvioDet to 1 and exits at once; lines already inserted remain, and the
    ''' caller removes them.
    ''' </summary>
    Public Sub GenerarDetReposicion(ByVal CodEnvio As Int64)
        BanEnvioDet = 0
        Dim codSuc As String
        Dim CodRep As Int32
        Dim dt_Stk_Sucursal As New DataTable
        CodRep = CType(Me.TextBox4.Tag, Int32)
        dtEnvioRepDet = CType(JalvoTec.DsEnvioReposicion(CodEnvio, CodRep), DataTable)
        Dim CodProducto As String
        Dim CantidadTransferencia As Decimal
        Dim EnvioReposicion As Decimal
        Dim cantidadAc As Decimal
        Dim ManejaVencimiento As String
        If dtEnvioRepDet.Rows.Count > 0 Then

            Dim Row As Int32

            For Row = 0 To dtEnvioRepDet.Rows.Count - 1

                CodProducto = CType(dtEnvioRepDet.Rows(Row).Item("CODPRODUCTO"), String)
                If CodProducto = 24767 Then
                    Dim MSG As String = "HOLA"
                    Mensaje(MSG)
                End If
                CantidadTransferencia = CType(dtEnvioRepDet.Rows(Row).Item("CANTIDAD"), Decimal)
                codSucursal = CType(dtEnvioRepDet.Rows(Row).Item("CODSUCURSAL"), Int64)
                ManejaVencimiento = CType(dtEnvioRepDet.Rows(Row).Item("MANEJAVENC"), String)

                ' The row's own MANEJAVENC decides whether the stock comes back split by expiry
                ' date.
                dt_Stk_Sucursal = CType(JalvoTec.DsDetalleStkSucursalVenc(13, CodProducto, ManejaVencimiento), DataTable)

                Dim resultado, Cantidad, CantidadAdr, SaldoRestante, SaldoAdr, AsignadoEnvio, AsignadoEnvioAcumulado As Decimal
                Dim CodProducto_Envio As Int64
                Dim Vencimiento, Lote As String
                Dim TotalExcesoGeneral, fila_msgDetalle, asig_acum As Decimal
                Dim Cant_Asignado As Decimal
                asig_acum = 0
                Cant_Asignado = 0
                AsignadoEnvioAcumulado = 0
                Dim k As Int32
                ' Three counters: Cant_Asignado totals what was inserted for this envio row,
                ' AsignadoEnvioAcumulado carries the remainder after a partly used stock row, and
                ' asig_acum is reset per stock row and then set to the running total.
                If dt_Stk_Sucursal.Rows.Count > 0 Then
                    For k = 0 To dt_Stk_Sucursal.Rows.Count - 1
                        asig_acum = 0

                        ' The string flag is compared with 1 numerically. With dates, only envio
                        ' lines of the same date reduce this stock row; without dates, all lines
                        ' for the product do.
                        If ManejaVencimiento = 1 Then
                            CantidadAdr = CType(dt_Stk_Sucursal.Rows(k).Item("CANTIDADAREPARTIR"), Decimal)
                            Vencimiento = CType(dt_Stk_Sucursal.Rows(k).Item("FECHAVCTO"), String)
                            ' Single quotes in the date are doubled so the string literal stays
                            ' closed.
                            cantidadAc = funcion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) AS SUMA FROM ENVIOREPOSICION WHERE CODPRODUCTO = " & CodProducto & " AND FECHAVCTO = '" & Replace(Vencimiento, "'", "''") & "' AND CODENVIOREPOSICION = " & CodEnvio & " AND CODREPOSICION = " & CodRep & " ")
                        Else
                            CantidadAdr = CType(dt_Stk_Sucursal.Rows(k).Item("CANTIDADAREPARTIR"), Decimal)
                            Vencimiento = ""
                            cantidadAc = funcion.ExecuteScalar("SELECT ISNULL(SUM(CANTIDAD),0) AS SUMA FROM ENVIOREPOSICION WHERE CODPRODUCTO = " & CodProducto & "  AND CODENVIOREPOSICION = " & CodEnvio & " AND CODREPOSICION = " & CodRep & "  ")
                        End If

                        ' Available quantity = stock row minus what this envio already took. E.g.
                        ' 8 in the row with 5 used by an earlier branch leaves 3.
                        CantidadAdr = CantidadAdr - cantidadAc

                        If CantidadAdr > 0 Then
                            ' After a partial stock row, only the remainder is still to be
                            ' covered.
                            If AsignadoEnvioAcumulado > 0 Then
                                CantidadTransferencia = AsignadoEnvioAcumulado
                            End If
                            SaldoAdr = CantidadAdr
                            ' Enough stock inserts the full remaining quantity; otherwise the
                            ' whole available amount is inserted and the difference carries on.
                            ' Example, need 10 with 4 and 8 available: insert 4 (carry 6), then
                            ' insert 6, and the total of 10 ends the loop.
                            If SaldoAdr >= CantidadTransferencia Then

                                If Not JalvoTec.InsertarEnvioRepDet(CodProducto, CodRep, CodEnvio, CantidadTransferencia, Vencimiento, codSucursal, ManejaVencimiento) Then
                                    MsgBox("no se pudo generar el envio")
                                    BanEnvioDet = 1
                                    Exit Sub
                                Else
                                    Cant_Asignado = Cant_Asignado + CantidadTransferencia
                                End If

                            Else

                                If Not JalvoTec.InsertarEnvioRepDet(CodProducto, CodRep, CodEnvio, SaldoAdr, Vencimiento, codSucursal, ManejaVencimiento) Then
                                    MsgBox("no se pudo generar el envio")
                                    BanEnvioDet = 1
                                    Exit Sub
                                Else
                                    Cant_Asignado = Cant_Asignado + SaldoAdr
                                    AsignadoEnvioAcumulado = CantidadTransferencia - SaldoAdr
                                End If
                            End If
                            asig_acum = asig_acum + Cant_Asignado

                            ' The full row quantity is restored for the exit test, so the
                            ' comparison is against the total ever inserted for this row.
                            CantidadTransferencia = CType(dtEnvioRepDet.Rows(Row).Item("CANTIDAD"), Decimal)
                            If asig_acum = CantidadTransferencia Then
                                Exit For
                            End If
                        End If
                    Next
                    ' The inserted total must match the requested quantity exactly. Too little
                    ' stock, e.g. 7 available for 10, fails the whole generation.
                    If Cant_Asignado <> CType(dtEnvioRepDet.Rows(Row).Item("CANTIDAD"), Decimal) Then
                        MsgBox("no se pudo generar el envio")
                        BanEnvioDet = 1
                        Exit Sub
                    End If
                Else
                    ' A product with no stock rows at branch 13 also fails the generation.
                    MsgBox("Error al traer cantidades del deposito")
                    BanEnvioDet = 1
                    Exit Sub

                End If
            Next


        Else
            MsgBox("Error en envioestadistico(vacio)")
            BanEnvioDet = 1
        End If


    End Sub
    ''' <summary>
    ''' Inserts the envio together with detTransferenciasVenc in one call and then creates the
    ''' transfers. It has no separate detail step, no exchange-rate reload and no cleanup when the
    ''' transfer fails.
    ''' </summary>
    Public Sub GenerarTransferenciaAutORIGINAL()
        Dim EnvioReposicion, TransferenciaAut, Deposito As Int32
        Dim AsignadoEnvioAcumulado As Decimal
        If FlatRadioButton1.Checked = True Then
            Deposito = 0
        Else
            Deposito = 1
        End If

        EnvioReposicion = CType(JalvoTec.InsertarEnvioReposicion(CType(Me.TextBox4.Tag, Int64), detTransferenciasVenc, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CType(Me.TextBox3.Tag, Int64), _
                                                                      1, Me.Fecha2.FechaCadena, Me.TextBox4.Text, TxtMoneda2.TxtMonedaBase), Int32)


        If EnvioReposicion <> 0 Then


            TransferenciaAut = CType(SentTransferencias.InsertarTransferenciaAutRepComp(0, CType(Me.TextBox4.Tag, Int64), EnvioReposicion, "245", _
                                                    Me.Fecha2.FechaCadena, 1, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, _
                                                    detTransferenciasSuc, IpMaquina, 0, _
                                                    "TRANSFERENCIA GENERADA POR REPOSICION AUTOMATICA", "", 0, _
                                                    CType(Me.TextBox2.Tag, Int64), Deposito), Int32)

            If TransferenciaAut <> 0 Then

                MsgBox("Transferencias Automaticas generadas correctamente")
                Call Imprimir()
                detTransferencias.Rows.Clear()
                detTransferenciasCopy.Rows.Clear()
                Me.dgVenc.TableStyles.Clear()
                Me.dgVenc.DataSource = Nothing
                Call Limpiar()
                Me.TextBox4.Focus()
            Else
                MsgBox("Error en generar las transferencias Automaticas")
            End If

        Else
            MsgBox("No se pudo generar intente de nuevo")

        End If


    End Sub
    ''' <summary>
    ''' Runs the whole generation in order: envio header, envio detail, exchange rates, then the
    ''' transfers. A failure after the header is written deletes the ENVIOREPOSICION and
    ''' ENVIOREPOSICIONCAB rows of this envio and order. Success offers printing and resets the
    ''' screen.
    ''' </summary>
    Public Sub GenerarTransferenciaAut()
        Dim EnvioReposicion, TransferenciaAut, Deposito As Int32
        Dim AsignadoEnvioAcumulado As Decimal
        If Me.TextBox4.Tag = 0 Then
            MsgBox("No se pudo generar verifique el codigo de la orden de reposicion")
        Else
            ' Deposito mirrors the mode chosen when the distribution was computed: 0 for
            ' FlatRadioButton1, 1 otherwise.
            If FlatRadioButton1.Checked = True Then
                Deposito = 0
            Else
                Deposito = 1
            End If

            ' The header takes detTransferenciasCopy and returns the new envio code; 0 means the
            ' insert failed and nothing else runs.
            EnvioReposicion = CType(JalvoTec.InsertarEnvioReposicionCabecera(CType(Me.TextBox4.Tag, Int64), detTransferenciasCopy, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CType(Me.TextBox3.Tag, Int64), _
                                                                        1, Me.Fecha2.FechaCadena, Me.TextBox4.Text, TxtMoneda2.TxtMonedaBase), Int32)

            If EnvioReposicion <> 0 Then
                ' Detail must be written before the transfer, since the transfer call receives the
                ' envio code. BanEnvioDet reports the result.
                Call GenerarDetReposicion(EnvioReposicion)
                Call MonedaCotizacion()
                If BanEnvioDet = 0 Then
                    TransferenciaAut = CType(SentTransferencias.InsertarTransferenciaAutRepComp(0, CType(Me.TextBox4.Tag, Int64), EnvioReposicion, "245", _
                                                            Me.Fecha2.FechaCadena, 1, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, EmpCodigo, UsuCodigo, _
                                                            detTransferenciasSuc, IpMaquina, 0, _
                                                            "TRANSFERENCIA GENERADA POR REPOSICION AUTOMATICA.", "", 0, _
                                                            CType(Me.TextBox2.Tag, Int64), Deposito), Int32)
                Else
                    MsgBox("No se pudo generar los envios intente de nuevo")
                    funcion.ExecuteScalar("DELETE ENVIOREPOSICION WHERE CODENVIOREPOSICION = " & EnvioReposicion & " and CODREPOSICION= " & Me.TextBox4.Tag & " ")
                    funcion.ExecuteScalar("DELETE ENVIOREPOSICIONCAB WHERE CODENVIOREPOSICION = " & EnvioReposicion & " and CODREPOSICION= " & Me.TextBox4.Tag & " ")
                End If

                ' A non-zero transfer result is success. Tables and the dgVenc grid are cleared
                ' before Limpiar, so no stale rows can be sent twice.
                If TransferenciaAut <> 0 Then

                    MsgBox("Transferencias Automaticas generadas correctamente")
                    Call Imprimir()
                    detTransferencias.Rows.Clear()
                    detTransferenciasCopy.Rows.Clear()
                    Me.dgVenc.TableStyles.Clear()
                    Me.dgVenc.DataSource = Nothing
                    Call Limpiar()
                    Me.TextBox4.Focus()
                Else
                    MsgBox("Error en generar las transferencias Automaticas")
                    funcion.EjecutarConParametros("DELETE ENVIOREPOSICION WHERE CODENVIOREPOSICION = @ENVIO AND CODREPOSICION = @REPOSICION", "@ENVIO", EnvioReposicion, "@REPOSICION", CLng(Me.TextBox4.Tag))
                    funcion.EjecutarConParametros("DELETE ENVIOREPOSICIONCAB WHERE CODENVIOREPOSICION = @ENVIO AND CODREPOSICION = @REPOSICION", "@ENVIO", EnvioReposicion, "@REPOSICION", CLng(Me.TextBox4.Tag))
                End If

            Else
                MsgBox("No se pudo generar los envios intente de nuevo")

            End If

        End If
    End Sub

    ''' <summary>
    ''' Switching mode changes which demand figure and which rows the allocation uses, so any
    ''' distribution already computed is dropped and has to be regenerated.
    ''' </summary>
    Private Sub FlatRadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton1.CheckedChanged
        detTransferencias.Rows.Clear()
        detTransferenciasCopy.Rows.Clear()
        Me.dgVenc.TableStyles.Clear()
        Me.dgVenc.DataSource = Nothing
        Me.TextBox4.Focus()
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    ''' <summary>
    ''' Same reset as FlatRadioButton1, because checking either radio changes the mode.
    ''' </summary>
    Private Sub FlatRadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton2.CheckedChanged
        detTransferencias.Rows.Clear()
        detTransferenciasCopy.Rows.Clear()
        Me.dgVenc.TableStyles.Clear()
        Me.dgVenc.DataSource = Nothing
        Me.TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Asks whether to print. On Yes, it fills the infTransferenciasRep report from
    ''' infTransferenciasReposicionDistri with the mode, order code and company, and opens it
    ''' maximised and modeless in VerInformes without the group tree. The report object is kept in
    ''' the form-level reporte variable.
    ''' </summary>
    Private Sub Imprimir()
        Dim informes As New SentInformes.Informes
        Dim Deposito As Int32
        If FlatRadioButton1.Checked = True Then
            Deposito = 0
        Else
            Deposito = 1
        End If
        If MsgBox("¿Desea imprimir las Transferencias generadas por Reposicion Automatica?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Orden de Compra") = MsgBoxResult.Yes Then
            Dim rnombre As String = ""
            reporte = New Reportes.infTransferenciasRep

            reporte.SetDataSource(informes.infTransferenciasReposicionDistri(CLng(Deposito), rnombre, CStr(Me.TextBox4.Tag), CStr(EmpCodigo)))
            Dim ver As New VerInformes
            ver.MyCrystalReportViewer1.DisplayGroupTree = False
            ver.MyCrystalReportViewer1.ReportSource = reporte
            ver.WindowState = FormWindowState.Maximized
            ver.Show()
        End If
    End Sub

    Private Sub dgVenc_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgVenc.Navigate

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

End Class
End Namespace
