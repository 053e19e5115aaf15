Imports LaMarvin.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Reflection
Namespace Stock
Partial Public Class ComisionCliente
    Dim sentComisionCliente As New SentComisionClientess.ComisionCliente
    Dim color1 As String
    Dim color2 As String
    Dim dtListaComision As New DataTable("detListaComision")
    Dim myDataSet = New DataSet("myDataSet")
    Dim myDataSet2 = New DataSet("myDataSet2")
    Dim CargarDatos As Boolean = True
    Dim dtCodigo As New DataTable
    Dim dtDescripcion As New DataTable
    Dim detComision As New DataTable
    Dim dtDatos As New DataTable
    Dim dtMoneda As New DataTable
    Dim ser As BD.ABD
    Dim sqlc As SqlClient.SqlConnection
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    Dim Linea As Integer
    Dim EstadoDetalle As Integer
    Dim ultimaLinea As Integer
    Dim sentFuncion As New Funcion.Funcion

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Eventos de Formulario"
    Private Sub Act_ListaPrecio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        limpiar()
        Configuraciones()
        MakeTable()
        Habilitar()
        Me.cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdModificar.Text = "&Modificar"
        cmdNuevo.Text = "&Nuevo"
        Nuevo()
    End Sub
#End Region

#Region "Funciones y Procedimientos Propios de la Clase"

    'PROPIEDAD QUE DESPLIEGA LOS MENSAJES
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow() = True
        WinPopup1.WinPopupTitulo() = "ElriVo"
        WinPopup1.WinPopupMensaje() = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed() = 25
        WinPopup1.WinPopupGosth() = True
        WinPopup1.WinPopupAutoHide() = True
    End Sub

    Public Sub Configuraciones()
        Dim appAssem As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim nombreArchivoConfiguracion As String = appAssem.Location()
        Dim rutaArchivoConfig As String = nombreArchivoConfiguracion
        rutaArchivoConfig = IO.Path.GetDirectoryName(nombreArchivoConfiguracion)
        Dim arhivoConfiguracionElriVo As New IO.FileInfo(rutaArchivoConfig & "\ElriVo.xml")
        Dim documentoXml As New Xml.XmlDocument()
        Dim item As Xml.XmlNode
        documentoXml.Load(arhivoConfiguracionElriVo.FullName)

        For Each item In documentoXml("configuration")("Usuario") 'Accede al nodo Usuario
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim ctrl As Control
        Dim mFuncion As New Funcion.Funcion
        Dim v1, v2, v3, v4 As Single
        v1 = CDbl(Principal.TAMANO1) + 0.25
        v2 = CDbl(Principal.TAMANO2) + 0.25
        v3 = CDbl(Principal.TAMANO3) + 0.25
        v4 = CDbl(Principal.TAMANO4) + 0.25

        For Each ctrl In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir
            If ctrl.GetType.Name = "TextBox" _
            Or ctrl.GetType.Name = "RadioButton" _
            Or ctrl.GetType.Name = "TxtConta" _
            Or ctrl.GetType.Name = "ComboBox" _
            Or ctrl.GetType.Name = "TxtMoneda" _
            Or ctrl.GetType.Name = "DataGrid" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", v1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(mFuncion.ColorRed(Principal.CONCOLOR1), mFuncion.ColorGreen(Principal.CONCOLOR1), mFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" _
                   Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", v2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(mFuncion.ColorRed(Principal.CONCOLOR2), mFuncion.ColorGreen(Principal.CONCOLOR2), mFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", v1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(mFuncion.ColorRed(Principal.CONCOLOR4), mFuncion.ColorGreen(Principal.CONCOLOR4), mFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Drawing.Font("Microsoft Sans Serif", v3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(mFuncion.ColorRed(Principal.CONCOLOR3), mFuncion.ColorGreen(Principal.CONCOLOR3), mFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub TopLeftColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged

    End Sub

    Private Sub BottomRightColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, CType(LinearGradientMode.ForwardDiagonal, LinearGradientMode))
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    'DETALLE DE MERCADERIAS
    'DETALLE DE MERCADERIAS
    'DETALLE DE MERCADERIAS

    Private Sub limpiarDetalle()
        CodProducto.Text = "" : CodProducto.Tag = 0
        DesProducto.Text = ""
        Comision.Text = ""
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            CodProducto.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            CodProducto.Focus()
        End If
        If txtFocus.Text = "nolimpiar" Then
            CodProducto.Focus()
        End If
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        CodProducto.Focus()
    End Sub

    Private Sub MakeTable()
        dtListaComision = New DataTable("detListaComision")
        Dim Col1, Col2, Col3, Col4, Col5 As DataColumn
        Col1 = New DataColumn("N°", GetType(Long))
        Col2 = New DataColumn("NumCodigo", GetType(String))
        Col3 = New DataColumn("Codigo", GetType(Long))
        Col4 = New DataColumn("Descripcion", GetType(String))
        Col5 = New DataColumn("Comision", GetType(String))

        dtListaComision.Columns.Add(Col1)
        dtListaComision.Columns.Add(Col2)
        dtListaComision.Columns.Add(Col3)
        dtListaComision.Columns.Add(Col4)
        dtListaComision.Columns.Add(Col5)
    End Sub
    Private Sub MakeDataStyle()
        Dim myTextCol As DataGridTextBoxColumn
        Dim myTableStyle As New DataGridTableStyle()
        myTableStyle.MappingName = "detListaComision"

        myTableStyle.AlternatingBackColor = Color.LightGray

        myTextCol = New DataGridTextBoxColumn()
        myTextCol.MappingName = "N°"
        myTextCol.HeaderText = "N°"
        myTextCol.Width = 15
        myTableStyle.GridColumnStyles.Add(myTextCol)

        myTextCol = New DataGridTextBoxColumn()
        myTextCol.MappingName = "NumCodigo"
        myTextCol.HeaderText = "Codigo"
        myTextCol.Width = CodProducto.Size.Width - 15
        myTableStyle.GridColumnStyles.Add(myTextCol)

        myTextCol = New DataGridTextBoxColumn()
        myTextCol.MappingName = "Descripcion"
        myTextCol.HeaderText = "Descripcion"
        myTextCol.Width = DesProducto.Size.Width
        myTableStyle.GridColumnStyles.Add(myTextCol)

        myTextCol = New DataGridTextBoxColumn()
        myTextCol.MappingName = "Comision"
        myTextCol.HeaderText = "Comision"
        myTextCol.Width = Comision.Size.Width
        myTableStyle.GridColumnStyles.Add(myTextCol)

        myTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myTableStyle)

    End Sub
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)

        If myDataSet.Tables.Contains("detListaComision") = False Then
            myDataSet.Tables.Add(dtListaComision)
        End If
        If EstadoDetalle = 2 Then   ' Modificando una linea ya existente del detalle
            dtListaComision.Rows(Linea - 1).Item("Codigo") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CodProducto.Text, CStr(Principal.EmpCodigo))
            dtListaComision.Rows(Linea - 1).Item("NumCodigo") = CodProducto.Text.Trim
            dtListaComision.Rows(Linea - 1).Item("Descripcion") = DesProducto.Text.Trim
            dtListaComision.Rows(Linea - 1).Item("Comision") = Comision.Text.Trim
            Linea = 0 : EstadoDetalle = 0
        Else                        ' Asignando un nuevo renglon
            Dim fechahoy As Date = DateValue(Now)
            Dim numeroLinea As Integer = dtListaComision.Rows.Count + 1
            Dim nuevaFila As DataRow = dtListaComision.NewRow
            nuevaFila.Item("N°") = numeroLinea
            dtListaComision.Rows.Add(nuevaFila)
            dtListaComision.Rows(numeroLinea - 1).Item("Codigo") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CodProducto.Text, CStr(Principal.EmpCodigo))
            dtListaComision.Rows(numeroLinea - 1).Item("NumCodigo") = CodProducto.Text.Trim
            dtListaComision.Rows(numeroLinea - 1).Item("Descripcion") = DesProducto.Text.Trim
            dtListaComision.Rows(numeroLinea - 1).Item("Comision") = Comision.Text.Trim
            ultimaLinea = 0
        End If
    End Sub
    Public Sub agregarDetalle()

        If CodProducto.Text = "" Then
            Mensaje("El codigo ingresado no existe") : CodProducto.Focus() : Exit Sub
        End If
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.Tables("detListaComision")
        If dtListaComision.Rows.Count < 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        Dim lastLine As Integer = dtListaComision.Rows.Count - 1
        Dim mCell As New DataGridCell(lastLine, 0)
        dgDetalle.CurrentCell = mCell
    End Sub

    Private Sub CargarLinea()
        CodProducto.Tag = dtListaComision.Rows(Linea - 1).Item("Codigo")
        CodProducto.Text = CStr(dtListaComision.Rows(Linea - 1).Item("NumCodigo"))
        DesProducto.Text = CStr(dtListaComision.Rows(Linea - 1).Item("Descripcion"))
        Comision.Text = CStr(dtListaComision.Rows(Linea - 1).Item("Comision"))
        CodCliente.Focus()

        EstadoDetalle = 2

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Try
            Dim myDataGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As DataGrid.HitTestInfo = myDataGrid.HitTest(e.X, e.Y)
            Linea = CInt(dgDetalle.Item(myHitTest.Row, 0))
            dgDetalle.Select(myHitTest.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub EliminarDetalle()
        If Linea <> 0 Then  'Verifica si esta seleccionada una linea
            Dim ventanaMensaje As New frmMensaje
            ventanaMensaje.lblMensaje.Text = "Desea eliminar el detalle de Comision"
            ventanaMensaje.ShowDialog()

            If ventanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then   'Si se presiona Yes
                Dim ds As New DataSet
                Dim lin As Integer = Linea - 1
                Linea = 0
                Try
                    Mensaje(dtListaComision.Rows(lin).Item("Codigo"))
                    If sentComisionCliente.EliminarDetalle(CodCliente.Tag, CodComision.Tag, dtListaComision.Rows(lin).Item("Codigo")) Then Mensaje("Registro eliminado")
                    dtListaComision.Rows(lin).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try

                For h As Integer = 0 To dtListaComision.Rows.Count - 1
                    dtListaComision.Rows(h).Item("N°") = h + 1
                Next

                EstadoDetalle = 0

            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                CodProducto.Focus()
            End If
            limpiarDetalle()
            ventanaMensaje.Dispose()
        End If
        If dtListaComision.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.Tables("detListaComision")
            Dim lastLine As Integer = dtListaComision.Rows.Count - 1
            Dim mCell As New DataGridCell(lastLine, 0)
            dgDetalle.CurrentCell = mCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            CodProducto.Focus()

        End If
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    '/*************************** FUNCIONES PARA LAS OPCIONES DEL MENÚ ****************************/

    Private Sub Nuevo()
        limpiar()
        DeshabilitarBotones()
        CodCliente.Focus()
    End Sub

    Private Sub Modificar()
        If MsgBox("¿Desea modificar este Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
            CodProducto.Focus()
        End If
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada")
            limpiar()
            limpiarDetalle()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Buscar()
        End If
    End Sub

    Private Sub Grabar()
        Dim fechahoy As Date = DateValue(Now)
        If Me.cmdGrabar.Text = "&Grabar" Then
            CodComision.Text = CStr(sentComisionCliente.Insertar(CodCliente.Tag, CodProducto.Tag, Principal.EmpCodigo, Principal.UsuCodigo, fechahoy, Me.dtListaComision, "ComisionCliente", DesCliente.Text))
            If CDbl(CodComision.Text) = 0 Then Mensaje("El registro no se ha grabado, vuelva a intentarlo") : Exit Sub
            Mensaje("Registro grabado correctamente")
        Else
            If sentComisionCliente.Modificar(CodCliente.Tag, CodComision.Tag, CodProducto.Tag, Principal.EmpCodigo, Principal.UsuCodigo, fechahoy, Me.dtListaComision, "ComisionCliente", DesCliente.Text) = False Then Mensaje("El registro no se ha modificado, vuelva a intentarlo") : Exit Sub
            Mensaje("Registro modificado correctamente")
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        limpiar()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(CodCliente.Tag)
        End If
        Nuevo()


    End Sub

    Private Sub Eliminar()
        If Val(CodCliente.Text) = 0 Then Exit Sub
        If dtListaComision.Rows.Count = 0 Then
            Mensaje("El Comprobante no posee lineas de detalle. Verifique..!!")
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Ajuste") = MsgBoxResult.Yes Then
            If Not Principal.funcion.Validar_NumCodigo("CODCOMISIONCLI", "COMISIONCLIVENCAB", "CODCLIENTE = " & CodCliente.Tag & " AND CODEMPRESA = ", Principal.EmpCodigo) Then
                MsgBox("Este Ajuste ya ha sido eliminado..!!!")
                Exit Sub
            End If
            If sentComisionCliente.Eliminar(CodCliente.Tag, CodComision.Tag, CodProducto.Tag, Principal.EmpCodigo, Principal.UsuCodigo, Me.dtListaComision, "ComisionCliente", DesCliente.Text) = True Then
                Mensaje("Registro eliminado correctamente")
                limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else : Mensaje("El registro no se ha eliminado")
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("COMISIONCLIVENCAB CA JOIN CLIENTES CL ON CA.CODCLIENTE = CL.CODCLIENTE", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CA.CODCOMISIONCLI", "CL.NUMCLIENTE", "Buscar Comision", "CA.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            CodComision.Tag = CStr(MdBuscador.Campo_clave_tablas)
            AsignarDataBindsBuscar(Val(CodComision.Tag))
            CargarDatos = True
        End If
    End Sub
    '/*********************************************************************************************/

    Public Sub VerificarDatos()

        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentComisionCliente.DsRecorrerCodigo(Principal.EmpCodigo) 'Consulto si existen datos
            AsignarDataBinds() 'SI EXISTEN DATOS ASIGNO LOS DATABINDS
            CargarDatos = False
        End If
    End Sub

    '/****************MANEJO DE LOS BOTONES DE NUEVO, GRABAR, ELIMINAR Y CANCELAR ********/
    Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
    End Sub

    Public Sub Habilitar()
        Me.cmdGrabar.Enabled = True
        Me.cmdNuevo.Enabled = True
    End Sub

    Public Sub Deshabilitar()
        Me.cmdNuevo.Enabled = False
        Me.cmdGrabar.Enabled = True
    End Sub
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Me.Control.DataBindings.Add(New Binding("Text", dtCodigo, "CODCOMISION"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentComisionCliente.DsRecorrerDescripcion(CDbl(Val(Me.Control.Text)))

        Me.CodComision.DataBindings.Add(New Binding("Text", dtDescripcion, "CODCOMISION"))
        Me.CodComision.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMISION"))
        Me.CodCliente.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Me.CodCliente.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.DesCliente.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))

        CargarDetalle()

        LimpiarDatabinds()


    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentComisionCliente.DsRecorrerDescripcion(CDbl(Val(CodComision.Tag)))

        Me.CodComision.DataBindings.Add(New Binding("Text", dtDescripcion, "CODCOMISION"))
        Me.CodComision.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMISION"))
        Me.CodCliente.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Me.CodCliente.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Me.DesCliente.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
        CargarDetalle()
    End Sub

    Private Sub LimpiarDatabinds()
        Me.Control.DataBindings.Clear()
        Me.CodComision.DataBindings.Clear()
        Me.CodCliente.DataBindings.Clear()
        Me.DesCliente.DataBindings.Clear()
        Me.CodProducto.DataBindings.Clear()
        Me.DesProducto.DataBindings.Clear()
        Me.Comision.DataBindings.Clear()
    End Sub

    Public Sub CargarDetalle()
        dtListaComision.Rows.Clear()
        Dim dt1 As DataTable = sentComisionCliente.DsRecorrerDetalle(CDbl(Val(CodComision.Tag)))
        limpiarDetalle()
        Dim nr As Integer
        Try
            For nr = 0 To dt1.Rows.Count - 1
                CodProducto.Tag = dt1.Rows(nr).Item("CODPRODUCTO")
                CodProducto.Text = CStr(dt1.Rows(nr).Item("NUMPRODUCTO"))
                DesProducto.Text = CStr(dt1.Rows(nr).Item("DESPRODUCTO"))
                Comision.Text = CStr(dt1.Rows(nr).Item("COMISION"))

                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = dtListaComision
            If dtListaComision.Rows.Count <> 0 Then
                Dim lastLine As Integer = dtListaComision.Rows.Count - 1
                Dim mCell As New DataGridCell(lastLine, 0)
                dgDetalle.CurrentCell = mCell
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        Me.cmdNuevo.Focus()
    End Sub

    Private Sub limpiar()
        ' se llenan los textbox vacios o con valor cero
        CodCliente.Text = "" : CodCliente.Tag = 0
        CodComision.Text = "" : CodComision.Tag = 0
        DesCliente.Text = ""

        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        dtListaComision.Rows.Clear()
        limpiarDetalle()
        CodCliente.Focus()
    End Sub

    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdEliminar.Enabled = False
    End Sub

    Private Sub CodCliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CodCliente.KeyDown
        Dim keyCode As Integer = CInt(e.KeyCode)
        Select Case keyCode
            Case Keys.Up : CodCliente.Focus()
            Case Keys.Down : CodProducto.Focus()
        End Select
    End Sub

    Private Sub CodCliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodCliente.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        'Busca por presion de * 
        '/* buscar clientes */
        If keyAscii = 42 Then
            CodCliente.Text = ""
            MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                CodCliente.Tag = CStr(MdBuscador.Campo_clave_tablas)
                CodCliente.Text = MdBuscador.Campo_numero_tablas
                DesCliente.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyAscii = 13 Then CodProducto.Focus()
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub CodCliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodCliente.Validated
        Dim CODIGO As Integer

        CodCliente.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", CodCliente.Text, CStr(Principal.EmpCodigo))
        Dim descValida As String = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE + APELLIDO))", "CLIENTES", "NUMCLIENTE", CodCliente.Text, Principal.EmpCodigo)
        DesCliente.Text = descValida

        CODIGO = sentFuncion.Descripcion_Tabla("CODCLIENTE", "COMISIONCLIVENCAB", "CODCLIENTE", CodCliente.Tag, Principal.EmpCodigo)
        If CODIGO <> 0 Then
            Mensaje("El cliente ya ha sido registrado")
            CodCliente.Focus()
        End If
    End Sub
    Private Sub CodProducto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CodProducto.KeyDown
        Dim keyCode As Integer = CInt(e.KeyCode)
        Select Case keyCode
            Case Keys.Up : CodCliente.Focus()
            Case Keys.Down : Comision.Focus()
        End Select
    End Sub

    Private Sub CodProducto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodProducto.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1  AND CODFAMILIA = 13 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                CodProducto.Tag = CStr(MdBuscador.Campo_clave_tablas)
                CodProducto.Text = MdBuscador.Campo_numero_tablas
                DesProducto.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If keyAscii = 13 Then
            If CodProducto.Text = "" Then
                limpiarDetalle()
                CodProducto.Focus()
            Else
                Comision.Focus()
            End If

        End If
        If keyAscii = 9 Then CodComision.Focus()
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub CodProducto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodProducto.Validated

        If CodProducto.Text <> "" Then
            CodProducto.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CodProducto.Text, CStr(CStr(Principal.EmpCodigo) + "AND PRODUCTOACTIVO = 1 AND CODFAMILIA = 13"))
            If CodProducto.Tag <> 0 Then
                If EstadoDetalle = 0 Then   'Si no se modifica el detalle 
                    DesProducto.Text = ""
                End If
                For i As Integer = 1 To dtListaComision.Rows.Count
                    If EstadoDetalle = 2 And Not i = Linea Then
                        'Si se esta modificando una linea del grid, debe comprobar que antes de lo posicionado el articulo entrante 
                        'no se encuentre en el grid y verificar tambien que luego de lo posicionado no se vuelva a repetir
                        If dtListaComision.Rows(i - 1).Item("NumCodigo") = CodProducto.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!") : CodProducto.Focus() : Exit Sub
                        End If
                    Else
                        'Verificar si el articulo ingresado normalmente (sin modificación en el grid) no se repite el codigo del
                        'articulo (solo verifica tods los renglones del grid )
                        If EstadoDetalle = 0 Then
                            If dtListaComision.Rows(i - 1).Item("NumCodigo") = CodProducto.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!") : CodProducto.Focus() : Exit Sub
                            End If
                        End If

                    End If
                Next i
                Dim desValida As String = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(DESPRODUCTO))", "PRODUCTOS", "CODIGOBARRA", CodProducto.Text, Principal.EmpCodigo)
                DesProducto.Text = desValida
            Else : Mensaje("El codigo de barra es invalido verifique nuevamente.") : CodProducto.Focus()
            End If
        End If
    End Sub
    Private Sub Comision_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Comision.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            agregarDetalle()
            CodProducto.Focus()
        End If

        If keyAscii = 9 Then CodProducto.Focus()
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Comision_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Comision.KeyDown
        Dim keyCode As Integer = CInt(e.KeyCode)
        Select Case keyCode
            Case Keys.Up : CodProducto.Focus()
            Case Keys.Down : Volcar1.Focus()
        End Select
    End Sub
    Private Sub Comision_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comision.Validated
        If IsNothing(Comision.Text.Trim) Or (Comision.Text.Trim) = "0" Then
            Mensaje("El monto de comision no puede ser nulo o cero")
            Comision.Focus() : Exit Sub
        End If
    End Sub

    ''/* BOTONES *
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
#End Region

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click
        If CodProducto.Text <> "" Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
            If CodProducto.Text <> "" Then agregarDetalle()
        Else
            Mensaje("Ingrese un producto para asignarle la comision")
            CodProducto.Focus()
        End If

    End Sub

    Private Sub BorrarDetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarDetalle.Click
        EliminarDetalle()
    End Sub
End Class
End Namespace
