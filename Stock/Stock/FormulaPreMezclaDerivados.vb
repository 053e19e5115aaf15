Namespace Stock
Partial Public Class FormulaPreMezclaDerivados
    Dim sentFormula As Global.SentFormula.FormulaPreMezclaDerivados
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
    Dim costo As Decimal
    Dim costoPromedio As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    Dim cantidad As Decimal
    Dim Candecimales As Integer


    Sub New()
        MyBase.New()
        sentFormula = New Global.SentFormula.FormulaPreMezclaDerivados
        InitializeComponent()
        MakeTable()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim pintar As Brush = Nothing
        Try
            pintar = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pintar, Me.ClientRectangle)
        Catch
        Finally
            If Not pintar Is Nothing Then pintar.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim k As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim d As String = k.Location
        Dim sLocation As String = d
        sLocation = System.IO.Path.GetDirectoryName(d)
        Dim f As New System.IO.FileInfo(sLocation & "\ElriVo.xml")
        Dim xml = New System.Xml.XmlDocument
        xml.XmlResolver = Nothing
        xml.Load(f.FullName)
        Dim hijo As System.Xml.XmlNode
        For Each hijo In xml("configuration")("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim k As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim d As String = k.Location
        Dim sLocation As String = d
        sLocation = System.IO.Path.GetDirectoryName(d)
        Dim f As New System.IO.FileInfo(sLocation & "\ElriVo.xml")
        Dim xml = New System.Xml.XmlDocument
        xml.XmlResolver = Nothing
        xml.Load(f.FullName)
        Dim hijo As System.Xml.XmlNode
        For Each hijo In xml("configuration")("Usuario")
            If hijo.Name = "add" Then
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    hijo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If hijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    hijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xml.Save(f.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

#Region " Operaciones "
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
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        FlatCheckBox1.Checked = False
        Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo))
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
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        TxtMoneda5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        FlatCheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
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
        Textbox4.Text = funcion.Maximo("CONVERT(NUMERIC (8), NUMFORMULA)", "PRODUCCIONPREMEZCLAFORMULA WHERE NUMFORMULA NOT LIKE '%/%' ") + 1
        Label89.Visible = False
        Label91.Visible = False
        usuario = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo)
        Label88.Text = usuario
        Fecha1.Text = Now.ToShortDateString
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        FlatCheckBox1.Checked = False
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()
        If MsgBox("¿Desea modificar esta Fórmula?", vbQuestion + vbYesNo, "Fórmula") = vbYes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
    End Sub

    Private Sub Grabar()
        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Producto no tiene definido una Moneda de Costo", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda1.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TxtMoneda5.Text = "" Then
            Mensaje("Ingrese el equivalente a producir", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda5.Text) = 0 Then
            Mensaje("Equivalente a producir no puede ser 0", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        End If

        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        ElseIf Val(TxtMoneda2.Text) = 0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If detMateriaPrima.Rows.Count = 0 Then
            Mensaje("La Fórmula número " + Textbox4.Text + " no contiene líneas de Materia Prima", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            If sentFormula.Insertar(Textbox4.Text, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, UsuCodigo, EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
                Mensaje("Registro grabado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
        Else
            If sentFormula.Modificar(Textbox4.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, UsuCodigo, EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
                Mensaje("Registro modificado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Textbox4.Tag = funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONPREMEZCLAFORMULA", "NUMFORMULA", Textbox4.Text, EmpCodigo)
            AsignarDataBindsBuscar(Textbox4.Tag)
        End If
    End Sub

    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", vbQuestion + vbYesNo, "Fórmula") = vbYes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub Eliminar()
        If Val(Textbox4.Text) = 0 Then Exit Sub
        If funcion.Validar_Tabla_Sin_Empresa("CODORDENPRODUCCION", "ORDENPRODUCCIONPREMEZCLADETALLE", "CODFORMULA", Val(Textbox4.Tag)) > 0 Then
            Mensaje("Esta Fórmula no se puede eliminar por que forma parte de una Orden de Producción", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar esta Fórmula?", vbQuestion + vbYesNo, "Fórmula") = vbYes Then
            If sentFormula.Eliminar(Textbox4.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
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
        Buscar_Tabla("PRODUCCIONPREMEZCLAFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO", "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "PF.CODFORMULA", "PF.NUMFORMULA", "Buscar Fórmula", "PF.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103)", "Fecha", "(CASE PF.ESTADO WHEN 0 THEN 'No' ELSE 'Si' END)", "Activo", "", "", "", "", "", "", 0, "100")
        If Not (Campo_clave_tablas = "0") Then
            Textbox4.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Textbox4.Tag))
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentFormula.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Textbox4.DataBindings.Add(New Binding("tag", dtCodigo, "CODFORMULA"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentFormula.DsRecorrerDescripcion(Val(Textbox4.Tag))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        Label89.Visible = True
        Label91.Visible = True
        Label88.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        Label89.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAGRABACION"))
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))
        If FlatCheckBox1.Checked = True Then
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
        dtDescripcion = sentFormula.DsRecorrerDescripcion(parametro_busqueda)
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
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
        If FlatCheckBox1.Checked = True Then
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
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
    End Sub

    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
            Dim ds As New DataSet
            DecimalMoneda()
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
        End Try
    End Sub

    Private Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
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

#Region " Eventos Botones "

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

#End Region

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

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
            If Not (Campo_clave_tablas = "0") Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
                If Not (Campo_clave_tablas = 0) Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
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
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) = 0 Then
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            Else
                Dim CTDLinea As Integer = detMateriaPrima.Rows.Count
                Dim i As Integer
                For i = 1 To CTDLinea
                    If EstadoDetalle = 2 And i <> Me.Linea Then
                        If detMateriaPrima.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detMateriaPrima.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next
                dtDatos = sentFormula.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    costo = TxtMoneda18.Text
                    costoPromedio = TxtMoneda19.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    If cotizacion = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    TxtMoneda4.TextoSQL(costoPromedio * cotiproducto / cotizacion)
                    TxtMoneda19.TextoSQL(costoPromedio * cotiproducto / cotizacion)
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))
                Else
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))
                End If
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(CType(Fecha1, Fecha.Fecha).Mensaje, WinPopup1)
        Dim AnioServidor As String
        AnioServidor = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo))
        AnioServidor = CDate(AnioServidor).Year
        If CDate(Fecha1.Text).Year > AnioServidor Then
            MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
            Fecha1.Focus()
        Else

        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "PRODUCTOACTIVO = 1 AND CODIGOBARRA", EmpCodigo), WinPopup1)
        If TextBox2.Text <> "" Then
            TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
            TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
            Label7.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
            MonedaCotizacion()
            DecimalMoneda()
            Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
        End If
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub
        Dim dec, dec2 As Decimal
        dec = TxtMoneda3.Text
        dec2 = TxtMoneda4.Text
        TxtMoneda6.TextoSQL(Math.Round(dec * dec2, Candecimales))
    End Sub

    Public Sub CargarDetalle()
        detMateriaPrima.Rows.Clear()
        Dim dtdetalle As DataTable
        dtdetalle = sentFormula.DsRecorrerDetalle(Val(Textbox4.Tag))
        limpiarDetalle()
        Try
            Dim CTDLinea As Integer = dtdetalle.Rows.Count - 1
            Dim i As Integer
            For i = 0 To CTDLinea
                TextBox9.Tag = dtdetalle.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = dtdetalle.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = dtdetalle.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = dtdetalle.Rows(i).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dtdetalle.Rows(i).Item("CANTIDAD"))
                TxtMoneda18.Text = CDec(dtdetalle.Rows(i).Item("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dtdetalle.Rows(i).Item("COSTOPROMEDIO"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                If TextBox10.Tag <> TextBox6.Tag Then
                    costo = TxtMoneda18.Text
                    costoPromedio = TxtMoneda19.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    TxtMoneda4.TextoSQL(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales))
                    TxtMoneda19.TextoSQL(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales))
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))
                Else
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))
                End If
                TxtMoneda6.Text = Math.Round(CDec(dtdetalle.Rows(i).Item("CANTIDAD")) * CDec(TxtMoneda4.Text), Candecimales)
                TxtMoneda3.TextoSQL(CDec(TxtMoneda3.Text))
                TxtMoneda19.TextoSQL(CDec(TxtMoneda19.Text))
                TxtMoneda6.TextoSQL(CDec(TxtMoneda6.Text))
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detMateriaPrima
            If detMateriaPrima.Rows.Count <> 0 Then
                Dim filaActiva As Integer = detMateriaPrima.Rows.Count - 1
                Dim pos As New DataGridCell(filaActiva, 0)
                dgDetalle.CurrentCell = pos
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim codMedida As New DataColumn("CodMedida", GetType(String))
        Dim Medida As New DataColumn("Medida", GetType(String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Short))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim colCostoPromedio As New DataColumn("Costopromedio", GetType(String))
        Dim colCosto As New DataColumn("Costo", GetType(String))
        Dim total As New DataColumn("Total", GetType(String))
        detMateriaPrima = New DataTable("detMateriaPrima")
        detMateriaPrima.Columns.Add(Lin)
        detMateriaPrima.Columns.Add(Codigo)
        detMateriaPrima.Columns.Add(Descripcion)
        detMateriaPrima.Columns.Add(codMedida)
        detMateriaPrima.Columns.Add(Medida)
        detMateriaPrima.Columns.Add(colCantidad)
        detMateriaPrima.Columns.Add(Eliminado)
        detMateriaPrima.Columns.Add(CodProducto)
        detMateriaPrima.Columns.Add(colCostoPromedio)
        detMateriaPrima.Columns.Add(UltimoCosto)
        detMateriaPrima.Columns.Add(colCosto)
        detMateriaPrima.Columns.Add(total)
    End Sub

    Private Sub MakeDataSet()
        If (EstadoDetalle = 2) Then
            detMateriaPrima.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            Dim codMedida As Long
            codMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detMateriaPrima.Rows(Me.Linea - 1).Item("CodMedida") = codMedida
            detMateriaPrima.Rows(Me.Linea - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codMedida, EmpCodigo)
            detMateriaPrima.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(Me.Linea - 1).Item("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(Me.Linea - 1).Item("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detMateriaPrima.Rows(Me.Linea - 1).Item("CodProducto") = TextBox9.Tag
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim Data As DataRow
            Dim Secuencial As Integer
            Secuencial = detMateriaPrima.Rows.Count + 1
            Data = detMateriaPrima.NewRow
            Data("Lin") = Secuencial
            detMateriaPrima.Rows.Add(Data)
            detMateriaPrima.Rows(Secuencial - 1).Item("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Secuencial - 1).Item("Descripcion") = TextBox10.Text
            Dim codMedida As Long
            codMedida = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detMateriaPrima.Rows(Secuencial - 1).Item("CodMedida") = codMedida
            detMateriaPrima.Rows(Secuencial - 1).Item("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", codMedida, EmpCodigo)
            detMateriaPrima.Rows(Secuencial - 1).Item("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(Secuencial - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(Secuencial - 1).Item("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(Secuencial - 1).Item("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(Secuencial - 1).Item("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(Secuencial - 1).Item("Eliminado") = 0
            detMateriaPrima.Rows(Secuencial - 1).Item("CodProducto") = TextBox9.Tag
        End If
        MakeTotales()
    End Sub

    Private Sub MakeDataStyle()
        Dim Estilo As DataGridTableStyle
        Dim Temp As DataGridTextBoxColumn
        Estilo = New DataGridTableStyle
        Estilo.MappingName = "detMateriaPrima"
        Estilo.AlternatingBackColor = Color.LightGray
        Estilo.AllowSorting = False

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Lin"
        Temp.HeaderText = "Nº"
        Temp.Width = 50
        Estilo.GridColumnStyles.Add(Temp)

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Codigo"
        Temp.HeaderText = "Producto"
        Temp.Width = 150
        Estilo.GridColumnStyles.Add(Temp)

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Descripcion"
        Temp.HeaderText = ""
        Temp.Width = Me.Width - 720
        Estilo.GridColumnStyles.Add(Temp)

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Medida"
        Temp.HeaderText = "Unidad"
        Temp.Width = 100
        Estilo.GridColumnStyles.Add(Temp)

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Cantidad"
        Temp.HeaderText = "Cantidad"
        Temp.Width = 100
        Temp.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Temp)

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Costo"
        Temp.HeaderText = "Costo"
        Temp.Width = 100
        Temp.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Temp)

        Temp = New DataGridTextBoxColumn
        Temp.MappingName = "Total"
        Temp.HeaderText = "Sub Total"
        Temp.Width = 100
        Temp.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Temp)

        Estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(Estilo)

    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    Private Sub CargarLinea()
        TextBox9.Text = detMateriaPrima.Rows(Me.Linea - 1).Item("Codigo")
        TextBox9.Tag = detMateriaPrima.Rows(Me.Linea - 1).Item("CodProducto")
        TextBox10.Text = CStr(detMateriaPrima.Rows(Me.Linea - 1).Item("Descripcion"))
        TxtMoneda3.TextoSQL(CDec(detMateriaPrima.Rows(Me.Linea - 1).Item("Cantidad")))
        TxtMoneda4.TextoSQL(CDec(detMateriaPrima.Rows(Me.Linea - 1).Item("Costo")))
        TxtMoneda18.TextoSQL(CDec(detMateriaPrima.Rows(Me.Linea - 1).Item("UltimoCosto")))
        TxtMoneda19.TextoSQL(CDec(detMateriaPrima.Rows(Me.Linea - 1).Item("CostoPromedio")))
        TxtMoneda6.TextoSQL(CDec(detMateriaPrima.Rows(Me.Linea - 1).Item("Total")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        Dim CTDLinea As Long
        Dim i As Long
        CTDLinea = detMateriaPrima.Rows.Count
        For i = 1 To CTDLinea
            If EstadoDetalle = 2 And i <> Me.Linea Then
                If detMateriaPrima.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detMateriaPrima.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        If detMateriaPrima.Rows.Count > 0 Then
            dgDetalle.DataSource = detMateriaPrima
            Dim filaActiva As Integer = detMateriaPrima.Rows.Count - 1
            Dim pos As New DataGridCell(filaActiva, 0)
            dgDetalle.CurrentCell = pos
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub

    Private Sub EliminarDetalle()
        If Me.Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Fórmula") = vbYes Then
                Dim CTDLinea As Integer
                Dim i As Long
                Dim ds As New DataSet
                CTDLinea = Me.Linea - 1
                Me.Linea = 0
                Try
                    detMateriaPrima.Rows(CTDLinea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                CTDLinea = detMateriaPrima.Rows.Count - 1
                i = 0
                While i <= CTDLinea
                    detMateriaPrima.Rows(i).Item("Lin") = i + 1
                    i = i + 1
                End While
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
            Dim filaActiva As Integer = detMateriaPrima.Rows.Count - 1
            Dim pos2 As New DataGridCell(filaActiva, 0)
            dgDetalle.CurrentCell = pos2
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Me.Linea = dgDetalle(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()
        Dim Factor As Decimal
        Dim Total As Decimal
        Dim CTDLinea As Long
        Dim rMp As Decimal
        Dim rTotal As Decimal
        Dim i As Long
        CTDLinea = detMateriaPrima.Rows.Count
        i = 1
        While i <= CTDLinea
            If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", detMateriaPrima.Rows(i - 1).Item("CODPRODUCTO"), EmpCodigo) = 1 Then
                rMp = detMateriaPrima.Rows(i - 1).Item("Cantidad")
                Factor = Factor + rMp
            End If
            rTotal = detMateriaPrima.Rows(i - 1).Item("Total")
            Total = Total + rTotal
            i = i + 1
        End While
        TxtMoneda7.Text = Factor
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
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
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Imprimir()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        infFormula()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ActivarDesactivarFormula()
    End Sub

    Private Sub Imprimir()
        Principal.Ver = New VerInformes()
        reporte = New Reportes.impFormula
        reporte.SetDataSource(informe.ImpFormulaPreMezcla(Val(Textbox4.Tag), Candecimales, 0))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Private Sub infFormula()
        Principal.Ver = New VerInformes()
        reporte = New Reportes.infFormula
        reporte.SetDataSource(informe.InfFormulaPreMezcla(Candecimales, 0))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()
    End Sub

    Private Sub ActivarDesactivarFormula()
        If FlatCheckBox1.Checked = True Then
            If MsgBox("¿Desea desactivar esta Fórmula?", vbQuestion + vbYesNo, "Fórmula") = vbYes Then
                If sentFormula.Desactivar(Val(Textbox4.Tag), UsuCodigo, EmpCodigo) Then
                    Mensaje("Fórmula Desactivada", WinPopup1)
                    FlatCheckBox1.Checked = False
                End If
            End If
        Else
            If sentFormula.Activar(Val(Textbox4.Tag), UsuCodigo, EmpCodigo) Then
                Mensaje("Fórmula activada", WinPopup1)
                FlatCheckBox1.Checked = True
            End If
        End If
        If FlatCheckBox1.Checked = True Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If
    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        If TxtMoneda5.Text = "" Then
            Mensaje("Ingrese una cantidad", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        ElseIf CDbl(TxtMoneda5.Text) <= 0 Then
            Mensaje("No puede ser cero(0) ", WinPopup1)
            TxtMoneda5.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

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
