Imports System.IO
Imports System.Xml
Imports SentFormula
Imports System.ComponentModel

Namespace Stock
Partial Public Class FormulaPasta
    Private sentFormulaPasta As New SentFormula.FormulaPasta
    Private Color1 As String
    Private Color2 As String
    Private Linea As Integer
    Private CargarDatos As Boolean = True
    Private EstadoDetalle As Integer
    Private usuario As String
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private detMateriaPrima As DataTable
    Private dtDatos As DataTable
    Dim dtMoneda As DataTable
    Dim costo, costoPromedio, cotiproducto, cotizacion As Decimal
    Dim cantidad As Decimal
    Private Candecimales As Integer


    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me) 'asigna el evento keypress para tabular a todos los controles del formulario 
        Configuraciones()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brocha As Brush = Nothing
        Try
            brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brocha, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not brocha Is Nothing Then brocha.Dispose()
        End Try
    End Sub

    Private Sub FormulaPasta_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = ensamblado.Location
        Dim carpeta As String = ubicacion
        carpeta = Path.GetDirectoryName(ubicacion)
        Dim archivo As New FileInfo(carpeta & "\ElriVo.xml")
        Dim documento As New XmlDocument
        documento.Load(archivo.FullName)
        Dim nodo As XmlNode
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
            End If
        Next
    End Sub

    Private Sub FormulaPasta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub FormulaPasta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = ensamblado.Location
        Dim carpeta As String = ubicacion
        carpeta = Path.GetDirectoryName(ubicacion)
        Dim archivo As New FileInfo(carpeta & "\ElriVo.xml")
        Dim documento As New XmlDocument
        documento.Load(archivo.FullName)
        Dim nodo As XmlNode
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then nodo.Attributes.GetNamedItem("value").Value = Color1
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then nodo.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        documento.Save(archivo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Close()
            End If
        End If
    End Sub

    Public Sub Limpiar()
        TextBox2.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox9.Text = ""
        TextBox10.Text = ""
        detMateriaPrima.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Label1.Text = "Datos del Producto"
        Label7.Text = ""
        Label88.Text = ""
        Label89.Text = ""
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        FlatCheckBox1.Checked = False
        Fecha1.Text = CStr(CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo)))
        limpiarDetalle()
    End Sub

    Private Sub LimpiarDatabinds()
        TextBox2.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub

    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label2.Text = "Equivalente a Producir"
        Label5.Text = "Producto*"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Materia Prima*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total Costo"
        FlatCheckBox1.Text = "Activo"
        LinkLabel1.Text = "Imprimir Fórmula"
        LinkLabel2.Text = "Listado de Fórmulas"
        TxtMoneda3.TxtMonedaDecimales = CStr(5)
        TxtMoneda4.TxtMonedaDecimales = CStr(5)
        TxtMoneda5.TxtMonedaDecimales = CStr(5)
        TxtMoneda7.TxtMonedaDecimales = CStr(5)
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        TxtMoneda5.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        FlatCheckBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
        LinkLabel3.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
        LinkLabel3.Enabled = False
    End Sub

    Private Sub Nuevo()
        Limpiar()
        Textbox4.Text = CStr(Principal.funcion.Maximo("CONVERT(NUMERIC (8), NUMFORMULA)", "PRODUCCIONPASTAFORMULA WHERE NUMFORMULA NOT LIKE '%/%' ") + 1)
        Label89.Visible = False
        Label91.Visible = False
        usuario = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(Principal.UsuCodigo), Principal.EmpCodigo)
        Label88.Text = usuario
        Fecha1.Text = Now.ToShortDateString()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        FlatCheckBox1.Checked = False
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()
        If MsgBox("¿Desea modificar esta Fórmula?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Fórmula") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
    End Sub

    Private Sub Grabar()
        If TextBox2.Text = "" Then
            Principal.Mensaje("Ingrese un Producto", WinPopup1)
            TextBox2.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Principal.Mensaje("Producto no tiene definido una Moneda de Costo", WinPopup1)
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf TxtMoneda5.Text = "" Then
            Principal.Mensaje("Ingrese el equivalente a producir", WinPopup1)
            TxtMoneda5.Focus()
        ElseIf Val(TxtMoneda5.Text) = 0 Then
            Principal.Mensaje("Equivalente a producir no puede ser 0", WinPopup1)
            TxtMoneda5.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf detMateriaPrima.Rows.Count = 0 Then
            Principal.Mensaje("La Fórmula número " & Textbox4.Text & " no contiene líneas de Materia Prima", WinPopup1)
            TextBox9.Focus()
        Else
            If cmdGrabar.Text = "&Grabar" Then
                If sentFormulaPasta.Insertar(Textbox4.Text, CLng(TextBox2.Tag), Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, Principal.UsuCodigo, Principal.EmpCodigo, detMateriaPrima, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
                    Principal.Mensaje("Registro grabado correctamente", WinPopup1)
                Else
                    Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
            Else
                If sentFormulaPasta.Modificar(CLng(Textbox4.Tag), CLng(TextBox2.Tag), Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, Principal.UsuCodigo, Principal.EmpCodigo, detMateriaPrima, CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
                    Principal.Mensaje("Registro modificado correctamente", WinPopup1)
                Else
                    Principal.Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
            End If
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Textbox4.Tag = Principal.funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONPASTAFORMULA", "NUMFORMULA", Textbox4.Text, CStr(Principal.EmpCodigo))
                AsignarDataBindsBuscar(CLng(Textbox4.Tag))
            End If
        End If
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Fórmula") = MsgBoxResult.Yes Then
            Principal.Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        If Val(Textbox4.Text) = 0 Then Exit Sub
        If Principal.funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONPASTADETALLE", "CODFORMULA", CStr(Val(Textbox4.Tag))) > 0 Then
            Principal.Mensaje("Esta Fórmula no se puede eliminar por que forma parte de una Orden de Producción", WinPopup1)
        Else
            If MsgBox("¿Desea eliminar esta Fórmula?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Fórmula") = MsgBoxResult.Yes Then
                If sentFormulaPasta.Eliminar(CLng(Textbox4.Tag), CLng(TextBox2.Tag), Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Principal.Mensaje("Registro eliminado correctamente", WinPopup1)
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Principal.Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCCIONPASTAFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO", "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "PF.CODFORMULA", "PF.NUMFORMULA", "Buscar Fórmula", "PF.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103)", "Fecha", "(CASE PF.ESTADO WHEN 0 THEN 'No' ELSE 'Si' END)", "Activo", "", "", "", "", "", "", 0, "100")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            Textbox4.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Val(Textbox4.Tag)))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentFormulaPasta.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Textbox4.DataBindings.Add(New Binding("tag", dtCodigo, "CODFORMULA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormulaPasta.DsRecorrerDescripcion(CLng(Val(Textbox4.Tag)))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Label2.Tag = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox2.Tag)), CStr(Principal.EmpCodigo))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormulaPasta.DsRecorrerDescripcion(parametro_busqueda)
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Label2.Tag = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox2.Tag)), CStr(Principal.EmpCodigo))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    Private Sub DecimalMoneda()
        If Not Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CStr(0)
            TxtMoneda2.TxtMonedaDecimales = CStr(0)
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox6.Tag), Principal.EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CInt(Principal.CANDECIMALESIMPORTE)
        End If
        TxtMoneda6.TxtMonedaDecimales = CStr(Candecimales)
        TxtMoneda12.TxtMonedaDecimales = CStr(Candecimales)
    End Sub

    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
            Dim dsCotizacion As New DataSet
            DecimalMoneda()
            dsCotizacion = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox6.Tag), Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet
        dsCotizacion = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox10.Tag), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = CStr(5)
        TxtMoneda18.TxtMonedaDecimales = CStr(5)
        TxtMoneda19.TxtMonedaDecimales = CStr(5)
        TxtMoneda7.TxtMonedaDecimales = CStr(5)
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label1.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
                If Not CDbl(MdBuscador.Campo_clave_tablas) = 0 Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    TextBox9.Text = MdBuscador.Campo_numero_tablas
                    TextBox10.Text = MdBuscador.Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo) & "AND PRODUCTOACTIVO = 1")
            Dim i As Integer
            If Not Val(TextBox9.Tag) = 0 Then
                For i = 1 To detMateriaPrima.Rows.Count
                    If EstadoDetalle = 2 And Not i = Linea Then
                        If detMateriaPrima.Rows(i - 1)("codigo") = TextBox9.Text Then
                            Principal.Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detMateriaPrima.Rows(i - 1)("codigo") = TextBox9.Text Then
                            Principal.Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                dtDatos = sentFormulaPasta.ProductoDatos(CLng(TextBox9.Tag))
                TextBox10.Text = CStr(dtDatos.Rows(0)("DESPRODUCTO"))
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CStr(CDec(dtDatos.Rows(0)("ULTIMOCOSTO")))
                TxtMoneda19.Text = CStr(CDec(dtDatos.Rows(0)("COSTOPP")))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    If Not IsNumeric(TxtMoneda1.Text) OrElse Not IsNumeric(TxtMoneda15.Text) OrElse CDec(TxtMoneda1.Text) = 0 Then
                        Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    costo = CDec(TxtMoneda18.Text)
                    costoPromedio = CDec(TxtMoneda19.Text)
                    cotiproducto = CDec(TxtMoneda15.Text)
                    cotizacion = CDec(TxtMoneda1.Text)
                    TxtMoneda4.TextoSQL(CStr(costoPromedio * cotiproducto / cotizacion))
                    TxtMoneda19.TextoSQL(CStr(costoPromedio * cotiproducto / cotizacion))
                    TxtMoneda18.TextoSQL(CStr(CDec(TxtMoneda4.Text)))
                Else
                    TxtMoneda4.TextoSQL(CStr(CDec(TxtMoneda19.Text)))
                End If
            Else
                Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Dim anioServidor As String
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
        anioServidor = CStr(CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo)))
        anioServidor = CStr(CDate(anioServidor).Year)
        If CDate(Fecha1.Text).Year > CDbl(anioServidor) Then
            MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Fecha1.Focus()
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "PRODUCTOACTIVO = 1 AND CODIGOBARRA", CStr(Principal.EmpCodigo)), WinPopup1)
        If TextBox2.Text <> "" Then
            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox2.Tag)), CStr(Principal.EmpCodigo))
            TextBox6.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), Principal.EmpCodigo)
            Label7.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), Principal.EmpCodigo)
            MonedaCotizacion()
            DecimalMoneda()
            Label2.Tag = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox2.Tag)), CStr(Principal.EmpCodigo))
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        Dim cantidadLinea As Decimal = CDec(TxtMoneda3.Text)
        Dim costoLinea As Decimal = CDec(TxtMoneda4.Text)
        TxtMoneda6.TextoSQL(CStr(Math.Round(cantidadLinea * costoLinea, Candecimales)))
    End Sub

    Public Sub CargarDetalle()
        detMateriaPrima.Rows.Clear()
        Dim dtDetalle As DataTable = sentFormulaPasta.DsRecorrerDetalle(CLng(Val(Textbox4.Tag)))
        limpiarDetalle()
        Try
            Dim i As Integer
            For i = 0 To dtDetalle.Rows.Count - 1
                TextBox9.Tag = dtDetalle.Rows(i)("CODPRODUCTO")
                TextBox9.Text = CStr(dtDetalle.Rows(i)("CODIGOBARRA"))
                TextBox10.Text = CStr(dtDetalle.Rows(i)("DESPRODUCTO"))
                TextBox10.Tag = dtDetalle.Rows(i)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CStr(CDec(dtDetalle.Rows(i)("CANTIDAD")))
                TxtMoneda18.Text = CStr(CDec(dtDetalle.Rows(i)("COSTOULTIMO")))
                TxtMoneda19.Text = CStr(CDec(dtDetalle.Rows(i)("COSTOPROMEDIO")))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    costo = CDec(TxtMoneda18.Text)
                    costoPromedio = CDec(TxtMoneda19.Text)
                    cotiproducto = CDec(TxtMoneda15.Text)
                    cotizacion = CDec(TxtMoneda1.Text)
                    TxtMoneda4.TextoSQL(CStr(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales)))
                    TxtMoneda19.TextoSQL(CStr(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales)))
                    TxtMoneda18.TextoSQL(CStr(CDec(TxtMoneda4.Text)))
                Else
                    TxtMoneda4.TextoSQL(CStr(CDec(TxtMoneda19.Text)))
                End If
                TxtMoneda6.Text = CStr(Math.Round(CDec(dtDetalle.Rows(i)("CANTIDAD")) * CDec(TxtMoneda4.Text), Candecimales))
                TxtMoneda3.TextoSQL(CStr(CDec(TxtMoneda3.Text)))
                TxtMoneda19.TextoSQL(CStr(CDec(TxtMoneda19.Text)))
                TxtMoneda6.TextoSQL(CStr(CDec(TxtMoneda6.Text)))
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detMateriaPrima
            If detMateriaPrima.Rows.Count <> 0 Then
                dgDetalle.CurrentCell = New DataGridCell(detMateriaPrima.Rows.Count - 1, 0)
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        detMateriaPrima = New DataTable("detMateriaPrima")
        Dim colLin As New DataColumn("Lin", GetType(Long))
        Dim colCodigo As New DataColumn("Codigo", GetType(String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim colDescripcion As New DataColumn("Descripcion", GetType(String))
        Dim colCodMedida As New DataColumn("CodMedida", GetType(String))
        Dim colMedida As New DataColumn("Medida", GetType(String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(String))
        Dim colEliminado As New DataColumn("Eliminado", GetType(Short))
        Dim colUltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim colCostoPromedio As New DataColumn("Costopromedio", GetType(String))
        Dim colCosto As New DataColumn("Costo", GetType(String))
        Dim colTotal As New DataColumn("Total", GetType(String))
        detMateriaPrima.Columns.Add(colLin)
        detMateriaPrima.Columns.Add(colCodigo)
        detMateriaPrima.Columns.Add(colDescripcion)
        detMateriaPrima.Columns.Add(colCodMedida)
        detMateriaPrima.Columns.Add(colMedida)
        detMateriaPrima.Columns.Add(colCantidad)
        detMateriaPrima.Columns.Add(colEliminado)
        detMateriaPrima.Columns.Add(colCodProducto)
        detMateriaPrima.Columns.Add(colCostoPromedio)
        detMateriaPrima.Columns.Add(colUltimoCosto)
        detMateriaPrima.Columns.Add(colCosto)
        detMateriaPrima.Columns.Add(colTotal)
    End Sub

    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detMateriaPrima.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            Dim codMedida As Long = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), CStr(Principal.EmpCodigo))
            detMateriaPrima.Rows(Linea - 1)("CodMedida") = codMedida
            detMateriaPrima.Rows(Linea - 1)("Medida") = Principal.funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", CStr(codMedida), Principal.EmpCodigo)
            detMateriaPrima.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(Linea - 1)("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(Linea - 1)("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(Linea - 1)("Eliminado") = 0
            detMateriaPrima.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim fila As DataRow
            Dim nuevaLinea As Integer = detMateriaPrima.Rows.Count + 1
            fila = detMateriaPrima.NewRow()
            fila("Lin") = nuevaLinea
            detMateriaPrima.Rows.Add(fila)
            detMateriaPrima.Rows(nuevaLinea - 1)("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(nuevaLinea - 1)("Descripcion") = TextBox10.Text
            Dim codMedidaNueva As Long = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), CStr(Principal.EmpCodigo))
            detMateriaPrima.Rows(nuevaLinea - 1)("CodMedida") = codMedidaNueva
            detMateriaPrima.Rows(nuevaLinea - 1)("Medida") = Principal.funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", CStr(codMedidaNueva), Principal.EmpCodigo)
            detMateriaPrima.Rows(nuevaLinea - 1)("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(nuevaLinea - 1)("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(nuevaLinea - 1)("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(nuevaLinea - 1)("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(nuevaLinea - 1)("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(nuevaLinea - 1)("Eliminado") = 0
            detMateriaPrima.Rows(nuevaLinea - 1)("CodProducto") = TextBox9.Tag
        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detMateriaPrima"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False
        Dim columna As New DataGridTextBoxColumn
        columna.MappingName = "Lin"
        columna.HeaderText = "Nº"
        columna.Width = 50
        estilo.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Codigo"
        columna.HeaderText = "Producto"
        columna.Width = 150
        estilo.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Descripcion"
        columna.HeaderText = ""
        columna.Width = Me.Width - 720
        estilo.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Medida"
        columna.HeaderText = "Unidad"
        columna.Width = 100
        estilo.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Cantidad"
        columna.HeaderText = "Cantidad"
        columna.Width = 100
        columna.Alignment = HorizontalAlignment.Right
        estilo.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Costo"
        columna.HeaderText = "Costo"
        columna.Width = 100
        columna.Alignment = HorizontalAlignment.Right
        estilo.GridColumnStyles.Add(columna)
        columna = New DataGridTextBoxColumn
        columna.MappingName = "Total"
        columna.HeaderText = "Sub Total"
        columna.Width = 100
        columna.Alignment = HorizontalAlignment.Right
        estilo.GridColumnStyles.Add(columna)
        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub CargarLinea()
        TextBox9.Text = CStr(detMateriaPrima.Rows(Linea - 1)("Codigo"))
        TextBox9.Tag = detMateriaPrima.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = CStr(detMateriaPrima.Rows(Linea - 1)("Descripcion"))
        TxtMoneda3.TextoSQL(CStr(CDec(detMateriaPrima.Rows(Linea - 1)("Cantidad"))))
        TxtMoneda4.TextoSQL(CStr(CDec(detMateriaPrima.Rows(Linea - 1)("Costo"))))
        TxtMoneda18.TextoSQL(CStr(CDec(detMateriaPrima.Rows(Linea - 1)("UltimoCosto"))))
        TxtMoneda19.TextoSQL(CStr(CDec(detMateriaPrima.Rows(Linea - 1)("CostoPromedio"))))
        TxtMoneda6.TextoSQL(CStr(CDec(detMateriaPrima.Rows(Linea - 1)("Total"))))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
        ElseIf Not IsNumeric(TxtMoneda3.Text) Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        ElseIf CDec(TxtMoneda3.Text) = 0 Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
        Else
            For fila As Long = 1 To detMateriaPrima.Rows.Count
                If EstadoDetalle = 2 And Not fila = Linea Then
                    If detMateriaPrima.Rows(CInt(fila - 1))("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                ElseIf EstadoDetalle = 0 Then
                    If detMateriaPrima.Rows(CInt(fila - 1))("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Next
            MakeDataSet()
            MakeDataStyle()
            limpiarDetalle()
            If Not detMateriaPrima.Rows.Count > 0 Then
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            Else
                dgDetalle.DataSource = detMateriaPrima
                dgDetalle.CurrentCell = New DataGridCell(detMateriaPrima.Rows.Count - 1, 0)
            End If
        End If
    End Sub

    Private Sub EliminarDetalle()
        Dim fila As Integer
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Fórmula") = MsgBoxResult.Yes Then
                fila = Linea - 1
                Linea = 0
                Try
                    detMateriaPrima.Rows(fila).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For fila = 0 To detMateriaPrima.Rows.Count - 1
                    detMateriaPrima.Rows(fila)("Lin") = fila + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        If detMateriaPrima.Rows.Count <> 0 Then
            dgDetalle.DataSource = detMateriaPrima
            dgDetalle.CurrentCell = New DataGridCell(detMateriaPrima.Rows.Count - 1, 0)
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
        Else
            Try
                Dim grilla As DataGrid = CType(sender, DataGrid)
                Dim info As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
                Linea = CInt(dgDetalle(info.Row, 0))
                dgDetalle.Select(info.Row)
                CargarLinea()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
        Dim totalCantidad, totalCosto, valor As Decimal
        Dim i As Integer
        For i = 1 To detMateriaPrima.Rows.Count
            If Principal.funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", CStr(detMateriaPrima.Rows(i - 1)("CODPRODUCTO")), CStr(Principal.EmpCodigo)) = 1 Then
                valor = CDec(detMateriaPrima.Rows(i - 1)("Cantidad"))
                totalCantidad += valor
            End If
            valor = CDec(detMateriaPrima.Rows(i - 1)("Total"))
            totalCosto += valor
        Next
        TxtMoneda7.Text = CStr(totalCantidad)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda12.Text = CStr(totalCosto)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Imprimir()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        infFormula()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ActivarDesactivarFormula()
    End Sub

    Private Sub Imprimir()
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.impFormula
        Principal.reporte.SetDataSource(Principal.informe.ImpFormulaPasta(CLng(Val(Textbox4.Tag)), Candecimales, 0))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Private Sub infFormula()
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infFormula
        Principal.reporte.SetDataSource(Principal.informe.InfFormulaPasta(Candecimales, 0))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Private Sub ActivarDesactivarFormula()
        If FlatCheckBox1.Checked Then
            If MsgBox("¿Desea desactivar esta Fórmula?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Fórmula") = MsgBoxResult.Yes Then
                If sentFormulaPasta.Desactivar(CLng(Val(Textbox4.Tag)), Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Principal.Mensaje("Fórmula Desactivada", WinPopup1)
                    FlatCheckBox1.Checked = False
                End If
            End If
        Else
            If sentFormulaPasta.Activar(CLng(Val(Textbox4.Tag)), Principal.UsuCodigo, Principal.EmpCodigo) Then
                Principal.Mensaje("Fórmula activada", WinPopup1)
                FlatCheckBox1.Checked = True
            End If
        End If
        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If
    End Sub

    Private Sub Volcar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.Click
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        If TxtMoneda5.Text = "" Then
            Principal.Mensaje("Ingrese una cantidad", WinPopup1)
            TxtMoneda5.Focus()
        ElseIf CDbl(TxtMoneda5.Text) <= 0 Then
            Principal.Mensaje("No puede ser cero(0) ", WinPopup1)
            TxtMoneda5.Focus()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
End Class
End Namespace
