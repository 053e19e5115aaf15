Option Explicit On
Imports Funcion.Funcion
Imports WinPopup.WinPopup
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Reflection
Imports SentFormula
Namespace Stock
Partial Public Class FormulaDerivados2_0
    Dim sentFormula As New SentFormula.FormulaDerivado

#Region " valores "
    Dim Color1 As String
    Dim Color2 As String
    Dim Linea As Integer
    Dim CargarDatos As Boolean = True
    Dim EstadoDetalle As Integer
    Dim usuario As String
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detMateriaPrima As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    Dim costo, costoPromedio, cotiproducto, cotizacion, cantidad As Decimal
#End Region

#Region " inicializar componentes "
    Dim Candecimales As Integer
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTable()
        Limpiar()

        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub
#End Region

#Region " Programacion de Botones y Combobox "
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
#End Region

#Region "Pintar Fondo"
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brBackground As Brush
        Try
            brBackground = _
            New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brBackground, ClientRectangle)
        Catch
        Finally
            If Not brBackground Is Nothing Then brBackground.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
#End Region

#Region " Configuraciones "
    Private Sub Configuraciones()
        Dim ensambladoActual As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim direccion As String = ensambladoActual.Location
        Dim codigoDirectorio As String = direccion
        codigoDirectorio = System.IO.Path.GetDirectoryName(direccion)
        Dim file As FileInfo = New FileInfo(codigoDirectorio & "\" & "ElriVo.xml")

        Dim dataLoad As XmlDocument = New XmlDocument()
        dataLoad.Load(file.FullName)

        Dim elemento As XmlNode
        For Each elemento In dataLoad("configuration")("Usuario")
            If elemento.Name = "add" Then
                'Leo mis Datos
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

#End Region

#Region " Al Cargar y Cerrar "
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Ubico la Aplicacion
        Dim ensambladoActual As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim direccion As String = ensambladoActual.Location
        Dim codigoDirectorio As String = direccion
        codigoDirectorio = System.IO.Path.GetDirectoryName(direccion)
        Dim file As FileInfo = New FileInfo(codigoDirectorio & "\" & "ElriVo.xml")

        Dim dataLoad As XmlDocument = New XmlDocument()
        dataLoad.Load(file.FullName)

        Dim elemento As XmlNode
        For Each elemento In dataLoad("configuration")("Usuario")
            If elemento.Name = "add" Then
                'Leo mis Datos
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elemento.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    elemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Salvar el estado para los datos de la siguiente conexion
        dataLoad.Save(file.FullName)
    End Sub
#End Region

#Region " Salir "
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
#End Region

#Region " Procedimientos "
    Public Sub Limpiar()
        'limpiar texto
        TextBox2.Text = "" 'Producto Tag(codigo del producto)
        Textbox4.Text = ""  'Numero de la formula
        TextBox6.Text = "" 'codigo moneda
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox9.Text = "" 'codigo producto
        TextBox10.Text = "" 'nombre producto
        'limpiar grilla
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
        cmdGrabar.Text = ""

        EstadoDetalle = 0

        FlatCheckBox1.Checked = False

        Fecha1.Text = CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo))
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

        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5

        TxtMoneda7.TxtMonedaDecimales = 5

        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        'Font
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

        AddHandler KeyPress, AddressOf Salir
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
        Textbox4.Text = Principal.funcion.Maximo("CONVERT(NUMERIC (8), NUMFORMULA)", "PRODUCCIONDERIVADOFORMULA WHERE NUMFORMULA NOT LIKE '%/%' ") + 1

        Label89.Visible = False
        Label91.Visible = False
        usuario = Principal.funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Principal.UsuCodigo, Principal.EmpCodigo)
        Label88.Text = usuario

        Fecha1.Text = Now.ToShortDateString
        txtFocus.Text = "agregarNuevoDetalle()"

        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        FlatCheckBox1.Checked = False
        TextBox2.Focus()
    End Sub
    Private Sub Modificar()
        Dim Resp As MsgBoxResult
        Resp = MsgBox("¿Desea modificar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula")
        If Resp = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
    End Sub
    Private Sub Grabar()


        If TextBox2.Text = "" Then
            Principal.Mensaje("Ingrese un Producto", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Tag = 0 Then
            Principal.Mensaje("Producto no tiene definido una Moneda de Costo", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0.0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If


        If TxtMoneda5.Text = "" Then
            Principal.Mensaje("Ingrese el equivalente a producir", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda5.Text) = 0 Then
            Principal.Mensaje("Equivalente a producir no puede ser 0", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        End If


        If TxtMoneda2.Text = "" Then
            Principal.Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0.0 Then
            Principal.Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If detMateriaPrima.Rows.Count = 0 Then
            Principal.Mensaje("La Fórmula número " + Textbox4.Text + " no contiene líneas de Materia Prima", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            If sentFormula.Insertar(Textbox4.Text, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, Principal.UsuCodigo, _
                                    Principal.EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) = True Then
                Principal.Mensaje("Registro grabado correctamente", WinPopup1)
            Else
                Principal.Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
        Else
            If sentFormula.Modificar(Textbox4.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, Principal.UsuCodigo, _
                                Principal.EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) = True Then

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
            Textbox4.Tag = Principal.funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONDERIVADOFORMULA", "NUMFORMULA", Textbox4.Text, Principal.EmpCodigo)
            AsignarDataBindsBuscar(Textbox4.Tag)
        End If
    End Sub
    Private Sub Cancelar()
        Dim Resp As MsgBoxResult
        Resp = MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula")
        If Resp = MsgBoxResult.Yes Then
            Principal.Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        Else
            Exit Sub
        End If
    End Sub
    Private Sub Eliminar()
        Dim Resp As MsgBoxResult
        If Val(Textbox4.Text) = 0 Then
            Exit Sub
        End If

        If Principal.funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONDERIVADODETALLE", "CODFORMULA", Val(Textbox4.Tag)) > 0 Then
            Principal.Mensaje("Esta Fórmula no se puede eliminar por que forma parte de una Orden de Producción", WinPopup1)
            Exit Sub
        End If

        Resp = MsgBox("¿Desea eliminar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula")
        If Resp = MsgBoxResult.Yes Then

            If sentFormula.Eliminar(Textbox4.Tag, TextBox2.Tag, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Principal.Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Principal.Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            cmdNuevo.Focus()
        Else
            Exit Sub
        End If
    End Sub
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub
    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub


    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("PRODUCCIONDERIVADOFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO", _
                     "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "PF.CODFORMULA", "PF.NUMFORMULA", "Buscar Fórmula", "PF.CODEMPRESA = ", _
                     "", "", "CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103)", "Fecha", _
                     "(CASE PF.ESTADO WHEN 0 THEN 'No' ELSE 'Si' END)", "Activo", "", "", "", "", "", "", 0, "100")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            Textbox4.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Textbox4.Tag))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentFormula.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        Textbox4.DataBindings.Add(New Binding("tag", dtCodigo, "CODFORMULA"))
        dtDescripcion.Rows.Clear()

        'trae la descripcion
        dtDescripcion = sentFormula.DsRecorrerDescripcion(Val(Textbox4.Tag))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        Label2.Tag = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), Principal.EmpCodigo)


        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))


        Label89.Visible = True
        Label91.Visible = True

        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))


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
        'trae la descripcion
        dtDescripcion = sentFormula.DsRecorrerDescripcion(parametro_busqueda)

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        Label2.Tag = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), Principal.EmpCodigo)

        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))

        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))

        DecimalMoneda()

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))


        Label89.Visible = True
        Label91.Visible = True

        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))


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
        'decimales para los importes y los costos
        If Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If

        'verificar decimales--------------------------------------
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = Principal.CANDECIMALESIMPORTE
        End If
        'pasar los decimales-----------------------------------------

        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    Private Sub MonedaCotizacion()

        Try
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
            Dim DsMoneda As New DataSet
            DecimalMoneda()

            DsMoneda = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", DsMoneda, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", DsMoneda, "Table.Cotizacion2venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch
        Finally
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()

        Dim DsMoneda As New DataSet

        DsMoneda = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", DsMoneda, "Table.Cotizacion1Venta"))

        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5
    End Sub
#End Region

#Region " Botones "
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

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
#End Region

#Region "VOLCAR-BORRAR"
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub
    Private Sub b_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub
    Private Sub v_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

#End Region

#Region "Funciones de Buscar, y menu Keypress KeyDown"

#Region "KeyPress Controles"
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", _
                            "", "", "CODIGOORIGINAL", "Código Original", _
                            "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", _
                                "", "", "CODIGOORIGINAL", "Código Original", _
                                "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")

                If Not MdBuscador.Campo_clave_tablas = 0 Then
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress


        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then


            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region

#Region "KeyDown Controles"

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda3.Focus()
        End Select
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda4.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda3.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub
#End Region

#Region "VALIDATED"
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If Not TextBox9.Text = "" Then
            TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, _
                                         Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If Not Val(TextBox9.Tag) = 0 Then

                Dim h, i As Integer
                i = detMateriaPrima.Rows.Count

                For h = 1 To i

                    If EstadoDetalle = 2 And Not h = Linea Then
                        If detMateriaPrima.Rows(h - 1)("codigo") = TextBox9.Text Then
                            Principal.Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detMateriaPrima.Rows(h - 1)("codigo") = TextBox9.Text Then
                                Principal.Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next


                dtDatos = sentFormula.ProductoDatos(Val(TextBox9.Tag))

                TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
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

                    TxtMoneda4.TextoSQL(costoPromedio * cotiproducto / cotizacion)
                    TxtMoneda19.TextoSQL(costoPromedio * cotiproducto / cotizacion)
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))

                Else

                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))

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
        Dim año As String
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
        año = CDate(Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo))
        año = CDate(año).Year
        If CDate(Fecha1.Text).Year > año Then
            MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
            Fecha1.Focus()
        End If

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, _
                                                    "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", _
                                                    "PRODUCTOACTIVO = 1 AND CODIGOBARRA", Principal.EmpCodigo), WinPopup1)
        If Not TextBox2.Text = "" Then
            TextBox6.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), Principal.EmpCodigo)
            TextBox6.Text = Principal.funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), Principal.EmpCodigo)

            Label7.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), Principal.EmpCodigo)

            MonedaCotizacion()
            DecimalMoneda()

            Label2.Tag = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), Principal.EmpCodigo)

        End If

    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        End If

        Dim Cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim Precio As Decimal = CDec(TxtMoneda4.Text)
        TxtMoneda6.TextoSQL(Math.Round(Cantidad * Precio, Candecimales))
    End Sub

#End Region

#Region "ACCIONES DE MENU"

#Region "DETALLE"
    Public Sub CargarDetalle()

        detMateriaPrima.Rows.Clear()
        Dim A As DataTable = sentFormula.DsRecorrerDetalle(Val(Textbox4.Tag))
        limpiarDetalle()
        Try
            Dim p As Integer
            For p = 0 To A.Rows.Count - 1

                TextBox9.Tag = A.Rows(p)("CODPRODUCTO")
                TextBox9.Text = A.Rows(p)("CODIGOBARRA")
                TextBox10.Text = A.Rows(p)("DESPRODUCTO")
                TextBox10.Tag = A.Rows(p)("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()



                TxtMoneda3.Text = CDec(A.Rows(p)("CANTIDAD"))

                TxtMoneda18.Text = CDec(A.Rows(p)("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(A.Rows(p)("COSTOPROMEDIO"))

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                If TextBox10.Tag <> TextBox6.Tag Then

                    costo = CDec(TxtMoneda18.Text)
                    costoPromedio = CDec(TxtMoneda19.Text)
                    cotiproducto = CDec(TxtMoneda15.Text)
                    cotizacion = CDec(TxtMoneda1.Text)

                    TxtMoneda4.TextoSQL(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales))
                    TxtMoneda19.TextoSQL(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales))
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))

                Else

                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))

                End If

                TxtMoneda6.Text = Math.Round(CDec(A.Rows(p)("CANTIDAD")) * CDec(TxtMoneda4.Text), Candecimales)

                TxtMoneda3.TextoSQL(CDec(TxtMoneda3.Text))
                TxtMoneda19.TextoSQL(CDec(TxtMoneda19.Text))
                TxtMoneda6.TextoSQL(CDec(TxtMoneda6.Text))

                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()

            dgDetalle.DataSource = detMateriaPrima
            If Not detMateriaPrima.Rows.Count = 0 Then
                Dim ultimafila = 0
                ultimafila = detMateriaPrima.Rows.Count - 1
                Dim oDG_Celda As New DataGridCell(ultimafila, 0)
                dgDetalle.CurrentCell = oDG_Celda
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try

        cmdNuevo.Focus()
    End Sub
    Private Sub MakeTable()

        detMateriaPrima = New DataTable("detMateriaPrima")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim CodMedida As New DataColumn("CodMedida", GetType(String))
        Dim Medida As New DataColumn("Medida", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim CostoPromedio As New DataColumn("UltimoCosto", GetType(String))
        Dim costoprom As New DataColumn("Costopromedio", GetType(String))
        Dim Costo As New DataColumn("Costo", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))
        detMateriaPrima.Columns.Add(Lin)
        detMateriaPrima.Columns.Add(Codigo)
        detMateriaPrima.Columns.Add(Descripcion)
        detMateriaPrima.Columns.Add(CodMedida)
        detMateriaPrima.Columns.Add(Medida)
        detMateriaPrima.Columns.Add(Cantidad)
        detMateriaPrima.Columns.Add(Eliminado)
        detMateriaPrima.Columns.Add(CodProducto)
        detMateriaPrima.Columns.Add(costoprom)
        detMateriaPrima.Columns.Add(CostoPromedio)
        detMateriaPrima.Columns.Add(Costo)
        detMateriaPrima.Columns.Add(Total)

    End Sub
    Private Sub MakeDataSet()

        If EstadoDetalle = 2 Then
            detMateriaPrima.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            Dim Medida As Long
            Medida = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            detMateriaPrima.Rows(Linea - 1)("CodMedida") = Medida
            detMateriaPrima.Rows(Linea - 1)("Medida") = Principal.funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", Medida, Principal.EmpCodigo)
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
            Dim cantregistros As Integer = detMateriaPrima.Rows.Count + 1
            Dim row As DataRow = detMateriaPrima.NewRow()
            row("Lin") = cantregistros
            detMateriaPrima.Rows.Add(row)
            detMateriaPrima.Rows(cantregistros - 1)("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(cantregistros - 1)("Descripcion") = TextBox10.Text
            Dim Medida As Long
            Medida = Principal.funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            detMateriaPrima.Rows(cantregistros - 1)("CodMedida") = Medida
            detMateriaPrima.Rows(cantregistros - 1)("Medida") = Principal.funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", Medida, Principal.EmpCodigo)
            detMateriaPrima.Rows(cantregistros - 1)("Cantidad") = TxtMoneda3.Text

            detMateriaPrima.Rows(cantregistros - 1)("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(cantregistros - 1)("Costopromedio") = TxtMoneda19.Text

            detMateriaPrima.Rows(cantregistros - 1)("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(cantregistros - 1)("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(cantregistros - 1)("Eliminado") = 0
            detMateriaPrima.Rows(cantregistros - 1)("CodProducto") = TextBox9.Tag
        End If

        MakeTotales()

    End Sub
    Private Sub MakeDataStyle()
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detMateriaPrima"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        Dim LinCol As New DataGridTextBoxColumn
        LinCol.MappingName = "Lin"
        LinCol.HeaderText = "Nº"
        LinCol.Width = 50
        TableStyle.GridColumnStyles.Add(LinCol)

        LinCol = New DataGridTextBoxColumn
        LinCol.MappingName = "Codigo"
        LinCol.HeaderText = "Producto"
        LinCol.Width = 150
        TableStyle.GridColumnStyles.Add(LinCol)

        LinCol = New DataGridTextBoxColumn
        LinCol.MappingName = "Descripcion"
        LinCol.HeaderText = ""
        LinCol.Width = Me.Width - 720
        TableStyle.GridColumnStyles.Add(LinCol)

        LinCol = New DataGridTextBoxColumn
        LinCol.MappingName = "Medida"
        LinCol.HeaderText = "Unidad"
        LinCol.Width = 100
        TableStyle.GridColumnStyles.Add(LinCol)

        LinCol = New DataGridTextBoxColumn
        LinCol.MappingName = "Cantidad"
        LinCol.HeaderText = "Cantidad"
        LinCol.Width = 100
        LinCol.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(LinCol)

        LinCol = New DataGridTextBoxColumn
        LinCol.MappingName = "Costo"
        LinCol.HeaderText = "Costo"
        LinCol.Width = 100
        LinCol.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(LinCol)

        LinCol = New DataGridTextBoxColumn
        LinCol.MappingName = "Total"
        LinCol.HeaderText = "Sub Total"
        LinCol.Width = 100
        LinCol.Alignment = HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(LinCol)

        TableStyle.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)

    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    Private Sub CargarLinea()

        TextBox9.Text = detMateriaPrima.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = detMateriaPrima.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detMateriaPrima.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("Cantidad")))

        TxtMoneda4.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("Costo")))
        TxtMoneda18.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("UltimoCosto")))
        TxtMoneda19.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("CostoPromedio")))
        TxtMoneda6.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("Total")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Principal.Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If IsNumeric(TxtMoneda3.Text) = False Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda3.Text) = 0 Then
            Principal.Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If


        Dim h As Long
        Dim i As Long
        i = detMateriaPrima.Rows.Count

        For h = 1 To i
            If EstadoDetalle = 2 And Not h = Linea Then
                If detMateriaPrima.Rows(h - 1)("codigo") = TextBox9.Text Then
                    Principal.Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detMateriaPrima.Rows(h - 1)("codigo") = TextBox9.Text Then
                        Principal.Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If


        Next

        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detMateriaPrima.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detMateriaPrima
            'Seleccionar ultima fila
            Dim ultimafila = 0
            ultimafila = detMateriaPrima.Rows.Count - 1
            Dim oDG_Celda As New DataGridCell(ultimafila, 0)
            dgDetalle.CurrentCell = oDG_Celda
        End If
    End Sub
    Private Sub EliminarDetalle()
        If Not Linea = 0 Then
            Dim Resp As MsgBoxResult
            Resp = MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula")
            If Resp = MsgBoxResult.Yes Then

                Dim vLin As Integer
                vLin = Linea - 1
                Linea = 0
                Try
                    detMateriaPrima.Rows(vLin).Delete()
                Catch ex As Exception
                    Principal.Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                For vLin = 0 To detMateriaPrima.Rows.Count - 1
                    detMateriaPrima.Rows(vLin)("Lin") = vLin + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If

        If Not detMateriaPrima.Rows.Count = 0 Then
            dgDetalle.DataSource = detMateriaPrima
            Dim ultimafila = 0
            ultimafila = detMateriaPrima.Rows.Count - 1
            Dim oDG_Celda As New DataGridCell(ultimafila, 0)
            dgDetalle.CurrentCell = oDG_Celda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        TextBox9.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim MI As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = MI.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(ht.Row, 0)
            dgDetalle.Select(ht.Row)
            CargarLinea()

        Catch
        Finally

        End Try
    End Sub
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()

        Dim i As Integer
        Dim it As Integer
        'stock a producir===================================== 
        Dim TotalStock As Decimal
        'stock materia prima=================================================
        Dim TotalMateriaPrima As Decimal
        Dim aux As Decimal
        it = detMateriaPrima.Rows.Count
        For i = 1 To it

            If Principal.funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", detMateriaPrima.Rows(i - 1)("CODPRODUCTO"), Principal.EmpCodigo) = 1 Then
                aux = CDec(detMateriaPrima.Rows(i - 1)("Cantidad"))
                TotalStock = TotalStock + aux


            End If

            aux = CDec(detMateriaPrima.Rows(i - 1)("Total"))
            TotalMateriaPrima = TotalMateriaPrima + aux

        Next
        TxtMoneda7.Text = TotalStock
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda12.Text = TotalMateriaPrima
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

#End Region

#End Region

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

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()

        End If


    End Sub

#End Region

#Region "Opcioness"

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Imprimir()
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        infFormula()
    End Sub
    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ActivarDesactivarFormula()
    End Sub

    'imprimir
    Private Sub Imprimir()
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.impFormula
        Principal.reporte.SetDataSource(Principal.informe.ImpFormula(Val(Textbox4.Tag), Candecimales, 1))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub
    Private Sub infFormula()
        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infFormula
        Principal.reporte.SetDataSource(Principal.informe.InfFormula(Candecimales, 1))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub
    Private Sub ActivarDesactivarFormula()

        If FlatCheckBox1.Checked Then
            If MsgBox("¿Desea desactivar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = MsgBoxResult.Yes Then
                If sentFormula.Desactivar(Val(Textbox4.Tag), Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                    Principal.Mensaje("Fórmula Desactivada", WinPopup1)
                    FlatCheckBox1.Checked = False
                End If
            End If
        Else
            If sentFormula.Activar(Val(Textbox4.Tag), Principal.UsuCodigo, Principal.EmpCodigo) = True Then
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
#End Region

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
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
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
    End Sub

End Class
End Namespace
