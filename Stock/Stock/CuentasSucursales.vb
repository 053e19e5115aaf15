Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Xml
Namespace stock
Partial Public Class CuentasSucursales
    Private sentFuncion As New Funcion.Funcion
    Private sentCuentasSucursales As New SentCuentasSucursales.CuentasSucursales
    Private sentVentas As New SentVentas.Ventas
    Private sentiva As New SentIva.Iva
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dsdatos As New DataSet
    Dim color1, color2 As String
    Dim da As SqlDataAdapter
    Private ser As New BD.ABD
    Private sql As String
    Dim dtprecio As DataTable
    Dim decimales As Integer
    Dim candecimales As Integer
    Dim codmoneda As Long
    Dim enoferta As Byte = 0
    Dim limpiando As Boolean = False

#Region " Area de Configuracion "


    Sub Configuraciones()
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim AssInfo As String = Ass.Location
        Dim FinalPath As String = AssInfo
        FinalPath = System.IO.Path.GetDirectoryName(AssInfo)
        Dim fi As New FileInfo(FinalPath + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        For Each node As XmlNode In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then


                If node.Attributes.GetNamedItem("key").Value = "CuentasSucursales" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = "CuentasSucursalesColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = "CuentasSucursalesColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next

    End Sub

#End Region

    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim ctrcontrol As New Funcion.Funcion

        Dim tam1, tam2, tam3, tam4 As Single

        tam1 = CType(TAMANO1 + 0.25, Single)
        tam2 = CType(TAMANO2 + 0.25, Single)
        tam3 = CType(TAMANO3 + 0.25, Single)
        tam4 = CType(TAMANO4 + 0.25, Single)

        For Each ctr As Control In elControl.Controls
            AddHandler ctr.KeyPress, AddressOf Salir
            'nota se debe agregar el evento keypress asignarEventos(event)=> si el control que se pasa en elControl
            'es una forma entonces le agrega los eventos a todos los controles de la forma de lo
            'contrario se puede configurar determinado control textbox,combo,etc pasandolo por parametro

            If ctr.GetType.Name = "TextBox" Or ctr.GetType.Name = "RadioButton" Or ctr.GetType.Name = "TxtConta" _
            Or ctr.GetType.Name = "ComboBox" Or ctr.GetType.Name = "TxtMoneda" _
            Or ctr.GetType.Name = "DataGrid" Then
                ctr.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CInt(ctrcontrol.ColorRed(CONCOLOR1)), CInt(ctrcontrol.ColorGreen(CONCOLOR1)), CInt(ctrcontrol.ColorBlue(CONCOLOR1)))

            End If

            If ctr.GetType.Name = "Label" Or ctr.GetType.Name = "GroupBox" Then
                ctr.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CInt(ctrcontrol.ColorRed(CONCOLOR2)), CInt(ctrcontrol.ColorGreen(CONCOLOR2)), CInt(ctrcontrol.ColorBlue(CONCOLOR2)))

            End If

            If ctr.GetType.Name = "CheckBox" Then
                ctr.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CInt(ctrcontrol.ColorRed(CONCOLOR4)), CInt(ctrcontrol.ColorGreen(CONCOLOR4)), CInt(ctrcontrol.ColorBlue(CONCOLOR4)))

            End If

            If ctr.GetType.Name = "Button" Then
                ctr.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CInt(ctrcontrol.ColorRed(CONCOLOR3)), CInt(ctrcontrol.ColorGreen(CONCOLOR3)), CInt(ctrcontrol.ColorBlue(CONCOLOR3)))

            End If

        Next
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString()
        color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgbFondo As Drawing.Brush
        Try
            lgbFondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgbFondo, Me.ClientRectangle)
        Catch
        Finally
            If (Not lgbFondo Is Nothing) Then
                lgbFondo.Dispose()
            End If
        End Try
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim numkey As Short

        numkey = Asc(e.KeyChar)

        If numkey = 27 Then
            Me.Close()
        End If
    End Sub

    Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

    End Sub

    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

    End Sub

    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label10.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda24.Text = ""
        TxtMoneda22.Text = ""
        TxtMoneda19.Text = ""
        TextBox6.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        TxtConta1.Text = ""
        TxtConta1.Reset = True
        TxtConta1.Mask = TxtConta1.Mask
        TxtConta2.Text = ""
        TxtConta2.Reset = True
        TxtConta2.Mask = TxtConta2.Mask
        TxtConta3.Text = ""
        TxtConta3.Reset = True
        TxtConta3.Mask = TxtConta3.Mask
        limpiando = True
        CheckBox1.Checked = False
        CheckBox1.Checked = False
        limpiando = False
    End Sub


    Sub texto()
        Label1.Text = "Código de Producto"
        Label2.Text = ""
        Label3.Text = "Sucursal"

        CheckBox1.Text = "En Oferta"
        CheckBox2.Text = "Asignar las mismas cuentas a los otros productos de la misma referencia"

        Label17.Text = "Cuenta Mercadería"
        Label18.Text = "Cuenta Venta"
        Label19.Text = "Cuenta Costo"


        cmdNuevo.Text = "&Nuevo"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        Label10.Text = ""
        Label3.Visible = True
        Label10.Visible = True
        TextBox2.Visible = True
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda19.Visible = False
        TextBox6.Visible = False
        TextBox10.Visible = False
        TextBox12.Visible = False

    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Private Sub CuentasSucursales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Se definen las propiedades que son comunes a todos los objetos Control.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Me.HabilitarBotones()

        'Se utiliza para habilitar o deshabilitar
        'los botones y otras opciones dependiendo si
        'hay o no datos cargados.
        Me.VerificarDatos()

        Me.cmdNuevo.Focus()

    End Sub

    Private Sub IvaPredeterminado()
        Dim dsIVA As DataSet
        Dim dsRecorrerIVA As DataSet
        Try
            dsIVA = New DataSet
            dsRecorrerIVA = New DataSet
            'Traigo el Iva Predeterminado del Sistema
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()

            dsIVA = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", dsIVA, "Table.CODIVA"))
            dsRecorrerIVA = sentiva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsRecorrerIVA, "Table.PORCENTAJEIVA"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)

        Catch oExc As SqlException
            MsgBox(oExc.ToString)

        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If

        End Try


    End Sub

    Private Sub MonedaPredeterminada()

        Dim dsMoneda As DataSet
        Try
            dsMoneda = New DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            codmoneda = CType(TextBox6.Tag, Long)
            MonedaCotizacion()

            decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            If decimales = 0 Then
                candecimales = 0
            Else
                candecimales = CANDECIMALESIMPORTE
            End If

        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try

    End Sub

    Private Sub MonedaCotizacion()
        Dim dsMoneda As New DataSet
        dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, CType(TextBox6.Tag, Long), CStr(Now))
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

    End Sub

#Region " Funciones de manejo de registros "

    Sub VerificarDatos()
        If CargarDatos Then

            'Carga el objeto DataSet con el resultado
            'de la consulta.
            ds.Clear()
            ds = sentCuentasSucursales.DsRecorrerCodigo(EmpCodigo)

            'Carga los datos en los controles del formulario.
            AsignarDataBinds(ds)

            'Para que no cargue los datos cada vez que se  
            'llame a la función.
            CargarDatos = False
        End If

    End Sub

    Private Sub CuentasSucursales_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ass As Assembly = Assembly.GetExecutingAssembly
        Dim AssInfo As String = Ass.Location
        Dim FinalPath As String = AssInfo
        FinalPath = System.IO.Path.GetDirectoryName(AssInfo)
        Dim fi As New FileInfo(FinalPath + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        For Each node As XmlNode In doc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then

                If node.Attributes.GetNamedItem("key").Value = "CuentasSucursales" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = "CuentasSucursalesColor1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "CuentasSucursalesColor2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next
        doc.Save(fi.FullName)
    End Sub

    Private Sub CuentasSucursales_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        'Permite que el usuario ingrese nuevos datos.
        Me.Nuevo()

    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        'Cancela los cambios hechos en un nuevo registro o
        'hechos al registro actual.
        Me.Cancelar()

    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        'Elimina el registro que se esta visualizando.
        Me.Eliminar()

    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()

    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()

    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()

    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()

    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Me.BuscarProductos()

    End Sub
    Sub Nuevo()

        Try
            Call DeshabilitarBotones()
            Call Limpiar()
            Call CargarGrilla()
            dGdetalle.Visible = False
            TextBox1.Focus()
        Catch oExc As Exception
            Me.Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try

    End Sub

    Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        Limpiar()
        Me.VerificarDatos()

    End Sub

    Sub Eliminar()

        If TextBox1.Text.Trim.Length = 0 Then Exit Sub

        Dim frmEliminar As New frmMensaje

        frmEliminar.lblMensaje.Text = "Esta seguro de eliminar Lista de Precios del Producto " & Label2.Text & "?"
        frmEliminar.ShowDialog()

        If frmEliminar.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentCuentasSucursales.EliminarTodo(CType(TextBox1.Tag, Long), EmpCodigo) = True Then
                Limpiar()
                'Vuelve a cargar los datos.
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
                CargarGrilla()

            Else

                Mensaje("Registro no fue Eliminado")
                frmEliminar.Dispose()
                Exit Sub

            End If
        End If
        frmEliminar.Dispose()
    End Sub

    Sub Primero()
        ' Cargar el DataSet con los datos
        Me.VerificarDatos() ' Posiciona el BindingManager en el Primer registro.

        Me.BindingContext(ds, "Table").Position = 0 ' Carga los datos con los nuevos valores de BindingManager.

        Me.AsignarDataBinds(ds)

    End Sub

    Sub Anterior()
        ' Cargar el DataSet con los datos

        Me.VerificarDatos() 'Posiciona el BindingManager en el registro anterior al registro

        'actual y carga los datos.
        Me.BindingContext(ds, "Table").Position -= 1

        'Carga los datos con los nuevos valores de BindingManager.
        Me.AsignarDataBinds(ds)

    End Sub 'Anterior

    Sub Siguiente()
        Me.VerificarDatos() ' Posiciona el BindingManager en el registro siguiente al actual y
        'carga sus datos
        Me.BindingContext(ds, "Table").Position += 1 ' Carga los datos con los nuevos valores de BindingManager.
        Me.AsignarDataBinds(ds)

    End Sub

    Sub Ultimo()
        Me.VerificarDatos() 'Posiciona el BindingManager en el ultimo registro y carga los datos.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1 'Carga los datos con los nuevos valores de BindingManager.
        Me.AsignarDataBinds(ds)

    End Sub

    Sub Buscar()

        Buscar_Tabla("PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.NUMTALLE=T.NUMTALLE AND P.TAL_CODEMPRESA=T.CODEMPRESA" _
                        , "RTRIM(P.DESPRODUCTO) + ' - ' + RTRIM(R.DESRUBRO) + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')" _
                        , "CODPRODUCTO" _
                        , "CODIGOBARRA" _
                        , "P.PRODUCTOACTIVO = 1  AND P.CODEMPRESA = " _
                        , 1)

        If Campo_clave_tablas <> "0" Then
            TextBox1.Tag = Campo_clave_tablas
            Me.AsignarDataBindsBuscar(Val(TextBox1.Tag))
        End If


    End Sub

#End Region

    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        'Carga el resto de los datos del formulario.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentCuentasSucursales.DsRecorrerDescripcion(CType(TextBox1.Tag, Long), EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))
        CheckBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.OFERTA"))

        If CheckBox1.Tag = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TxtConta3.DataBindings.Clear()
        CargarGrilla()
    End Sub

    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        'Carga el resto de los datos del formulario.
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentCuentasSucursales.DsRecorrerDescripcion(CType(parametro_busqueda, Long), EmpCodigo)

        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPRODUCTO"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        CheckBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.OFERTA"))

        If CheckBox1.Tag = 0 Then
            CheckBox1.Checked = False
        Else
            CheckBox1.Checked = True
        End If

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TxtConta3.DataBindings.Clear()
        Dim s As String = TxtConta1.Text
        TxtConta1.SetText(s)
        TxtConta1.DataBindings.Clear()
        s = TxtConta2.Text
        TxtConta2.SetText(s)
        TxtConta2.DataBindings.Clear()
        s = TxtConta3.Text
        TxtConta3.SetText(s)
        TxtConta3.DataBindings.Clear()
        CargarGrilla()


    End Sub

#Region " Funciones de Busqueda "

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim numkey As Short
        numkey = Asc(e.KeyChar)


        If InStr(StringCadena, Chr(numkey)) = 0 Then
            numkey = 0
        Else
            If (numkey = 13) Then
                TextBox2.Focus()
            End If

            If (numkey = 42) Then
                Buscar_Tabla_Ultimo("PRODUCTOS P " _
                , "P.DESPRODUCTO" _
                , "P.CODPRODUCTO" _
                , "P.CODIGOBARRA" _
                , "Buscar Producto" _
                , "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(Campo_clave_tablas)
                    Me.AsignarDataBindsBuscar(Val(TextBox1.Tag))
                End If
                e.Handled = True

            End If

        End If

        If numkey = 0 Then e.Handled = True

    End Sub

    Sub Buscar_Tabla(ByVal nombre_tabla As String, _
                    ByVal nombre_campo_descripcion As String, _
                    ByVal nombre_campo_codigo As String, _
                    ByVal nombre_campo_numcodigo As String, _
                    ByVal sentencia_where As String, _
                    Optional ByVal orden As Long = 0)

        Dim frm As New BuscarCodigo
        Dim objFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        frm.Text = nombre_tabla
        If sentencia_where <> "" Then frm.sentencia_where = sentencia_where
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.OK Then
            Dim oAutores As parametros = frm.ResultadoBusqueda
            Campo_clave_tablas = oAutores.CodBuscar
        End If
        frm.Dispose()


    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length > 0 Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else
                Label2.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESPRODUCTO)", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
                CargarGrilla()
            End If
        Else
            Limpiar()

        End If
    End Sub

#End Region

    Private Sub CargarGrilla()
        If dGdetalle.Visible = True And TextBox1.Text <> "" Then
            DGStyle()
            Dim dsGrilla As DataSet = sentCuentasSucursales.CargarCUENTASUCURSAL(CType(TextBox1.Tag, Long), 0, EmpCodigo)
            dGdetalle.DataSource = dsGrilla.Tables("Table")

            dtprecio = CType(dsGrilla.Tables("Table"), DataTable)
            CalcularAncho(dGdetalle)

        End If
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsMoneda As New DataSet
        'Traigo las cotizaciones de la moneda seleccionada
        dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, CStr(Now))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dsMoneda As New DataSet
        dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, CType(TextBox10.Tag, Long), CStr(Now))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Public Sub CalcularAncho(ByVal data_grid As DataGrid)

        Dim cantidad_de_columnas As Integer = 0
        Dim dttDatos As New DataTable
        dttDatos = CType(data_grid.DataSource, DataTable)

        cantidad_de_columnas = data_grid.VisibleColumnCount

        Dim vertscb As Integer = CInt(IIf(False, SystemInformation.VerticalScrollBarWidth, 0))
        Dim cuadrado As Integer = data_grid.ClientSize.Width - vertscb - 4

        Dim totamx As Long = data_grid.TableStyles("table").RowHeaderWidth
        Dim x3 As Integer = 0
        While (x3 < cantidad_de_columnas - 1)
            totamx = totamx + data_grid.TableStyles("Table").GridColumnStyles(x3).Width
            x3 = x3 + 1
        End While
        If totamx < cuadrado Then
            data_grid.TableStyles("table").GridColumnStyles(cantidad_de_columnas - 1).Width = CInt(cuadrado - totamx)
        End If
    End Sub

    Sub Grilla()
        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
            TextBox2.Visible = True
            TxtConta1.Visible = True
            TxtConta2.Visible = True
            TxtConta3.Visible = True
            Label3.Visible = True
            Label17.Visible = True
            Label18.Visible = True
            Label19.Visible = True
            Label10.Visible = True
            Label30.Visible = True
            Label31.Visible = True
            Label32.Visible = True
        Else

            dGdetalle.Visible = True
            CargarGrilla()

        End If
    End Sub

    Private Sub DGStyle()
        Dim ts3 As New DataGridTableStyle
        ts3.MappingName = "Table"
        ts3.AlternatingBackColor = Color.LightGray
        Dim ColText As New DataGridTextBoxColumn
        ColText.MappingName = "NumSucursal"
        ColText.HeaderText = "Sucursal"
        ColText.Width = 40
        ts3.GridColumnStyles.Add(ColText)
        ColText = New DataGridTextBoxColumn
        ColText.MappingName = "NumCuentaMercaderia"
        ColText.HeaderText = "Cuenta Mercaderia"
        ColText.Width = 80
        ts3.GridColumnStyles.Add(ColText)
        ts3.SelectionBackColor = Color.PaleGreen
        ColText = New DataGridTextBoxColumn
        ColText.MappingName = "DesCuentaMercaderia"
        ColText.HeaderText = "Descripcion"
        ColText.Width = 80
        ts3.GridColumnStyles.Add(ColText)
        ts3.SelectionBackColor = Color.PaleGreen
        ColText = New DataGridTextBoxColumn
        ColText.MappingName = "NumCuentaVenta"
        ColText.HeaderText = "Cuenta Venta"
        ColText.Width = 80
        ts3.GridColumnStyles.Add(ColText)
        ColText = New DataGridTextBoxColumn
        ColText.MappingName = "DesCuentaVenta"
        ColText.HeaderText = "Descripcion"
        ColText.Width = 80
        ts3.GridColumnStyles.Add(ColText)
        ColText = New DataGridTextBoxColumn
        ColText.MappingName = "NumCuentaCosto"
        ColText.HeaderText = "Cuenta Costo"
        ColText.Width = 80
        ts3.GridColumnStyles.Add(ColText)
        ColText = New DataGridTextBoxColumn
        ColText.MappingName = "DesCuentaCosto"
        ColText.HeaderText = "Descripcion"
        ColText.Width = 80
        ts3.GridColumnStyles.Add(ColText)
        ts3.SelectionBackColor = Color.PaleGreen
        Me.dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(ts3)
        dGdetalle.ReadOnly = True
        dGdetalle.CaptionText = "Cuentas por Sucursal"
    End Sub

    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp

        Try
            Dim hti As DataGrid.HitTestInfo
            Dim grid As DataGrid
            'Seleccionar datagrid
            grid = CType(sender, DataGrid)
            hti = grid.HitTest(e.X, e.Y)

            TextBox2.Text = CType(dGdetalle.Item(hti.Row, 0), String)

            TxtConta1.Text = CType(dGdetalle.Item(hti.Row, 1), String)
            TxtConta2.Text = CType(dGdetalle.Item(hti.Row, 3), String)
            TxtConta3.Text = CType(dGdetalle.Item(hti.Row, 5), String)
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)

            Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)

            TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Text, EmpCodigo)
            Label30.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Text.Trim, EmpCodigo)

            TxtConta2.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Text, EmpCodigo)
            Label31.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Text, EmpCodigo)

            TxtConta3.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Text, EmpCodigo)
            Label32.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Text, EmpCodigo)

            Dim s As String = TxtConta1.Text
            TxtConta1.SetText(s)
            s = TxtConta2.Text
            TxtConta2.SetText(s)
            s = TxtConta3.Text
            TxtConta3.SetText(s)
            dGdetalle.Select(hti.Row)
            cmdSiguiente.Enabled = True
        Catch ex As Exception
        Finally
        End Try

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim numkey As Short


        numkey = Asc(e.KeyChar)


        If InStr(StringCadena, Chr(numkey)) = 0 Then
            numkey = 0
        Else
            If (numkey = 13) Then
                TxtConta1.Focus()
            End If

            If (numkey = 42) Then
                Dim frm As New BuscarCodigo
                Dim objFuncion As New Funcion.Funcion

                CodigoBus = "CODSUCURSAL"
                NumCodigoBus = "NUMSUCURSAL"
                DescripcionBus = "DESSUCURSAL"
                NombretablaBus = "SUCURSAL"

                frm.Text = "Sucursal"
                frm.ShowDialog()
                If frm.DialogResult = DialogResult.OK Then
                    Dim oAutores As parametros = frm.ResultadoBusqueda
                    TextBox2.Tag = oAutores.CodBuscar
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                    Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                End If
                frm.Dispose()
                e.Handled = True
            End If

        End If

        If numkey = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtConta1.Focus()
        End Select

    End Sub

    Sub NuevoPrecio()
        TextBox2.Text = ""
        TxtConta1.Text = ""
        TxtConta2.Text = ""
        TxtConta3.Text = ""
        Label3.Visible = True
        Label10.Text = ""
        Label10.Visible = True
        TextBox2.Visible = True

        Label10.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label32.Text = ""

        TextBox2.Focus()
    End Sub

    Sub GrabarPrecio()

        If TextBox2.Text.Trim = "" Then
            Me.Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
            Exit Sub
        End If

        If TxtConta1.Text.Trim = "" Then
            Me.Mensaje("No se ha cargado una cuenta contable")
            TxtConta1.Focus()
            Exit Sub
        End If

        If TxtConta2.Text.Trim = "" Then
            Me.Mensaje("No se ha cargado una cuenta contable")
            TxtConta1.Focus()
            Exit Sub
        End If

        If TxtConta3.Text.Trim = "" Then
            Me.Mensaje("No se ha cargado una cuenta contable")
            TxtConta1.Focus()
            Exit Sub
        End If

        If CheckBox2.Checked = True Then
            CheckBox2.Tag = 1
        Else
            CheckBox2.Tag = 0
        End If

        If sentCuentasSucursales.ExisteDetalleCUENTASUCURSAL(TextBox1.Tag, CType(TextBox2.Tag, Long), EmpCodigo) Then
            If sentCuentasSucursales.Modificar(EmpCodigo, CType(TextBox2.Tag, Long), CType(TextBox1.Tag, Long), TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, UsuCodigo, CType(CheckBox2.Tag, Byte), enoferta) Then
                Mensaje("Se ha modificado correctamente")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        Else

            If sentCuentasSucursales.Insertar(EmpCodigo, CType(TextBox1.Tag, Long), CType(TextBox2.Tag, Long), TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, UsuCodigo, CType(CheckBox2.Tag, Byte), enoferta) Then
                Mensaje("Se ha guardado correctamente")
                CargarGrilla()
                NuevoPrecio()
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de guardar")
            End If
        End If

    End Sub

    Sub EliminarPrecio()

        Dim frmEliminar As New frmMensaje

        frmEliminar.lblMensaje.Text = "Desea eliminar la Sucursal " & TextBox2.Text & " ?"
        frmEliminar.ShowDialog()
        If frmEliminar.DialogResult = Windows.Forms.DialogResult.Yes Then
            If TextBox2.Text = "" Then
                Me.Mensaje("No ha elegido una sucursal a eliminar")
                frmEliminar.Dispose()
                Exit Sub
            Else
                If sentCuentasSucursales.EliminarCUENTASUCURSAL(CType(TextBox2.Tag, Integer), CType(TextBox1.Tag, Integer), EmpCodigo) Then
                    Me.Mensaje("El Precio se ha eliminado")
                    CargarGrilla()
                    NuevoPrecio()
                Else
                    Me.Mensaje("Ha ocurrido un problema al eliminar el Precio")
                End If
            End If
        End If
        frmEliminar.Dispose()
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarPrecio()
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarPrecio()

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim() <> "" Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox2.Focus()
            Else
                Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#Region " Funciones de Busqueda "

    Private Sub BuscarProductos()
        Buscar_Tabla_Ultimo("PRODUCTOS P " _
           , "P.DESPRODUCTO" _
           , "P.CODPRODUCTO" _
           , "P.CODIGOBARRA" _
           , "", "", "", "", "", "", "", "", "", "", "", "")

        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            Me.AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

#End Region


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            enoferta = 1
            Mensaje("Ingrese el precio de oferta para el producto")
        Else
            enoferta = 0
            If Not limpiando AndAlso Not sentCuentasSucursales.MODIFICAR_PRODUCTO(CType(TextBox1.Tag, Long), enoferta) Then
                Mensaje("Producto no modificado")
            End If
        End If
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Label30.Text = ""
        If TxtConta1.Cuenta = "0" Then Exit Sub
        TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
        If TxtConta1.Tag = 0 Then
            Mensaje("La cuenta contable no existe, Verifique!!!")
            TxtConta1.Cuenta = "0"
            TxtConta1.Text = ""
            TxtConta1.Mask = TxtConta1.Mask
            TxtConta1.Focus()
        Else
            Label30.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo)
        End If
    End Sub

    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        Label31.Text = ""
        If TxtConta2.Cuenta = "0" Then Exit Sub
        TxtConta2.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
        If TxtConta2.Tag = 0 Then
            Mensaje("La cuenta contable no existe, Verifique!!!")
            TxtConta2.Cuenta = "0"
            TxtConta2.Text = ""
            TxtConta2.Mask = TxtConta1.Mask
            TxtConta2.Focus()
        Else
            Label31.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo)
        End If
    End Sub

    Private Sub TxtConta3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta3.Validated
        Label32.Text = ""
        If TxtConta3.Cuenta = "0" Then Exit Sub
        TxtConta3.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, EmpCodigo & "  and asentable = 1")
        If TxtConta3.Tag = 0 Then
            Mensaje("La cuenta contable no existe, Verifique!!!")
            TxtConta3.Cuenta = "0"
            TxtConta3.Text = ""
            TxtConta3.Mask = TxtConta1.Mask
        Else
            Label32.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta3.Cuenta, EmpCodigo)
        End If
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtConta2.Focus()
        End Select
    End Sub

    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
            Case Keys.Down
                TxtConta3.Focus()
        End Select
    End Sub

    Private Sub TxtConta3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta2.Focus()
            Case Keys.Down
                TxtConta3.Focus()
        End Select
    End Sub

    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim numkey As Short

        numkey = Asc(e.KeyChar)
        If numkey = 42 Then
            Dim BusCuenta As New BuscarCuenta
            Dim objFuncion As New Funcion.Funcion

            BusCuenta.Text = "Buscar cuenta contable"
            BusCuenta.CargarConoSinAsentables("  and asentable = 1")
            BusCuenta.Cargar_Datos(objFuncion.BuscarCuenta(EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))

            BusCuenta.ShowDialog()

            If BusCuenta.DialogResult = DialogResult.OK Then
                Dim oAutores As parametros = BusCuenta.ResultadoBusqueda
                TxtConta1.SetText(oAutores.NumBuscarCuenta)
            End If
            BusCuenta.Dispose()
        End If
        If numkey = 13 Then TxtConta2.Focus()
        If numkey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim numkey As Short

        numkey = Asc(e.KeyChar)
        If numkey = 42 Then
            Dim BusCuenta As New BuscarCuenta
            Dim objFuncion As New Funcion.Funcion

            BusCuenta.Text = "Buscar cuenta contable"
            BusCuenta.CargarConoSinAsentables("  and asentable = 1")
            BusCuenta.Cargar_Datos(objFuncion.BuscarCuenta(EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))

            BusCuenta.ShowDialog()

            If BusCuenta.DialogResult = DialogResult.OK Then
                Dim oAutores As parametros = BusCuenta.ResultadoBusqueda
                TxtConta2.SetText(oAutores.NumBuscarCuenta)
            End If
            BusCuenta.Dispose()
        End If
        If numkey = 13 Then TxtConta3.Focus()
        If numkey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConta3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta3.KeyPress
        Dim numkey As Short

        numkey = Asc(e.KeyChar)
        If numkey = 42 Then
            Dim BusCuenta As New BuscarCuenta
            Dim objFuncion As New Funcion.Funcion

            BusCuenta.Text = "Buscar cuenta contable"
            BusCuenta.CargarConoSinAsentables("  and asentable = 1")
            BusCuenta.Cargar_Datos(objFuncion.BuscarCuenta(EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))

            BusCuenta.ShowDialog()

            If BusCuenta.DialogResult = DialogResult.OK Then
                Dim oAutores As parametros = BusCuenta.ResultadoBusqueda
                TxtConta3.SetText(oAutores.NumBuscarCuenta)
            End If
            BusCuenta.Dispose()
        End If
        If numkey = 13 Then cmdGrabarCoti.Focus()
        If numkey = 0 Then e.Handled = True
    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TxtConta3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta3.TextChanged

    End Sub

    Private Sub dGdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGdetalle.Navigate

    End Sub
End Class
End Namespace
