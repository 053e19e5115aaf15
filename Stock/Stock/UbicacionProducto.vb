Imports System.Windows.Forms
Imports APIShopping
Imports System.Drawing
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports SentUbicacionProducto

Namespace stock
Partial Public Class UbicacionProducto
    Inherits System.Windows.Forms.Form

    Private sentfuncion As New Funcion.Funcion
    Private sentUbicacion As New SentUbicacionProducto.UbicacionProducto
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim color1, color2 As String
    Dim campo_clave_tablas As String

#Region " Windows Form Designer generated code "

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim brushFondo As Brush = Nothing

        Try
            brushFondo = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brushFondo, ClientRectangle)

        Catch
        Finally
            If Not brushFondo Is Nothing Then
                brushFondo.Dispose()
            End If
        End Try
    End Sub
    Private Sub UbicacionProducto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#End Region
    Public Sub Configuraciones()

        Dim stringLocation As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim stringDirectoryName As String = stringLocation

        stringDirectoryName = System.IO.Path.GetDirectoryName(stringLocation)
        Dim infoArchivo As New IO.FileInfo(stringDirectoryName & "\ElriVo.xml")
        Dim docActualizar As Xml.XmlDocument = New Xml.XmlDocument
        docActualizar.Load(infoArchivo.FullName)

        For Each tempNode As Xml.XmlNode In docActualizar.Item("configuration").Item("Usuario")
            If tempNode.Name = "add" Then
                Dim valorA As String = tempNode.Attributes.GetNamedItem("key").Value
                If valorA = "UbicacionProducto" Then
                    If tempNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If tempNode.Attributes.GetNamedItem("key").Value = "UbicacionProductoColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(tempNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If tempNode.Attributes.GetNamedItem("key").Value = "UbicacionProductoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(tempNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next tempNode
    End Sub

    Private Sub UbicacionProducto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim stringLocation As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim stringDirectoryName As String = stringLocation

        stringDirectoryName = System.IO.Path.GetDirectoryName(stringLocation)
        Dim infoArchivo As New IO.FileInfo(stringDirectoryName & "\ElriVo.xml")
        Dim docActualizar As Xml.XmlDocument = New Xml.XmlDocument
        docActualizar.Load(infoArchivo.FullName)

        For Each tempNode As Xml.XmlNode In docActualizar.Item("configuration").Item("Usuario")
            If tempNode.Name = "add" Then
                Dim valorA As String = tempNode.Attributes.GetNamedItem("key").Value
                If valorA = "UbicacionProducto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        tempNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        tempNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If tempNode.Attributes.GetNamedItem("key").Value = "UbicacionProductoColor1" Then
                    tempNode.Attributes.GetNamedItem("value").Value = color1
                End If
                If tempNode.Attributes.GetNamedItem("key").Value = "UbicacionProductoColor2" Then
                    tempNode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next tempNode
        docActualizar.Save(infoArchivo.FullName)


    End Sub
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim Funcion As New Funcion.Funcion
        Dim fuenteControles1 As Single = TAMANO1 + 0.25
        Dim fuenteControles2 As Single = TAMANO2 + 0.25
        Dim fuenteControles3 As Single = TAMANO3 + 0.25
        Dim fuenteControles4 As Single = TAMANO4 + 0.25

        Dim theControl As System.Windows.Forms.Control
        For Each theControl In elControl.Controls
            AddHandler theControl.KeyPress, AddressOf Salir
            If theControl.GetType.Name = "TextBox" Or theControl.GetType.Name = "RadioButton" Or theControl.GetType.Name = "TxtConta" Or theControl.GetType.Name = "ComboBox" Then
                theControl.Font = New Font("Microsoft Sans Serif", fuenteControles1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                theControl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR1), Funcion.ColorGreen(CONCOLOR1), Funcion.ColorBlue(CONCOLOR1))
            End If
            If theControl.GetType.Name = "Label" Or theControl.GetType.Name = "GroupBox" Then
                theControl.Font = New Font("Microsoft Sans Serif", fuenteControles2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                theControl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR2), Funcion.ColorGreen(CONCOLOR2), Funcion.ColorBlue(CONCOLOR2))
            End If
            If theControl.GetType.Name = "CheckBox" Then
                theControl.Font = New Font("Microsoft Sans Serif", fuenteControles1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                theControl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR4), Funcion.ColorGreen(CONCOLOR4), Funcion.ColorBlue(CONCOLOR4))
            End If
            If theControl.GetType.Name = "Button" Then
                theControl.Font = New Font("Microsoft Sans Serif", fuenteControles3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                theControl.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR3), Funcion.ColorGreen(CONCOLOR3), Funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    Public Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

    End Sub
    Public Sub DeshabilitarBotones()

        cmdNuevo.Enabled = False
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Public Sub VerificarDatos()

        If CargarDatos Then
            'carga datos
            ds.Clear()
            ds = sentUbicacion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label5.Text = ""

    End Sub
    Public Sub texto()

        Label1.Text = "Producto"
        Label2.Text = ""
        Label3.Text = "Sucursal"
        Label4.Text = "Ubicación"
        Label5.Text = ""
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

        Label3.Visible = True
        Label4.Visible = True
        Label5.Visible = True
        TextBox3.Visible = True
        TextBox2.Visible = True

    End Sub
    Private Sub UbicacionProducto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevo.Focus()

    End Sub


#Region "Botonneras"

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        EliminarTodo()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        buscar()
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
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeUbicacionProducto()
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoUbi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevoUbi.Click
        NuevoUbicacion()
    End Sub
    Private Sub cmdGrabarUbi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabarUbi.Click
        GrabarUbicacion()
    End Sub
    Private Sub cmdEliminarUbi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminarUbi.Click
        EliminarUbicacion()
    End Sub
#End Region
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            CargarGrilla()
            dGdetalle.Visible = False
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    Public Sub NuevoUbicacion()
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label5.Text = ""
        TextBox2.Focus()
    End Sub
    Public Sub GrabarUbicacion()
        If TextBox1.Text.Trim = "" Then
            Mensaje("No se ha cargado un Producto valido")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("No se ha cargado una ubicacion")
            TextBox3.Focus()
            Exit Sub
        End If
        If sentUbicacion.ExisteUbicacion(TextBox1.Tag, TextBox2.Tag, EmpCodigo) Then
            If sentUbicacion.Modificar(TextBox1.Tag, TextBox2.Tag, TextBox3.Text) Then
                Mensaje("Se ha modificado correctamente la ubicacion")
                CargarGrilla()
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de modificar la ubicacion")
            End If

        Else
            If sentUbicacion.Insertar(TextBox1.Tag, TextBox2.Tag, TextBox3.Text) Then
                Mensaje("Se ha guardado correctamente la ubicacion")
                CargarGrilla()
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de guardar la ubicacion")
            End If
        End If
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label5.Text = ""
        TextBox2.Focus()
    End Sub
    Public Sub Cancelar()

        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub
    Public Sub EliminarTodo()
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        Dim dlg As New frmMensaje
        dlg.lblMensaje.Text = "Esta seguro de eliminar toda Ubicacion del Producto " & Label2.Text.Trim() & "?"
        dlg.ShowDialog()
        If dlg.DialogResult = DialogResult.Yes Then
            If sentUbicacion.EliminarTodo(TextBox1.Tag) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
                CargarGrilla()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        dlg.Dispose()

    End Sub
    Public Sub EliminarUbicacion()
        Dim dlg As New frmMensaje
        dlg.lblMensaje.Text = "Desea eliminar la ubicacion del Producto " & Label2.Text & " de la Sucursal " & Label5.Text & "?"
        dlg.ShowDialog()
        If dlg.DialogResult = DialogResult.Yes Then
            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado una producto")
                dlg.Dispose()
                Exit Sub
            End If
            If TextBox2.Text = "" Then
                Mensaje("No ha elegido una Sucursal de donde eliminar la ubicacion")
                dlg.Dispose()
                Exit Sub
            End If
            If TextBox3.Text = "" Then
                Mensaje("No ha elegido una ubicacion a eliminar")
                dlg.Dispose()
                Exit Sub
            End If

            If sentUbicacion.EliminarUbicacion(TextBox1.Tag, TextBox2.Tag) Then
                Mensaje("La ubicacion ha sido eliminada")
                CargarGrilla()
                NuevoUbicacion()
            Else
                Mensaje("Ha ocurrido un problema al eliminar la Ubicacion")
            End If
        End If
        dlg.Dispose()
    End Sub
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub buscar()
        Buscar_Tabla("PRODUCTOS P, RUBRO R, COLOR C,TALLE T", "RTRIM(P.DESPRODUCTO) + ' - ' + RTRIM(R.DESRUBRO) + ' - ' + RTRIM(C.DESCOLOR) + ' - ' + RTRIM(T.DESTALLE)", "CODPRODUCTO", "CODIGOBARRA", "P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE AND P.TAL_CODEMPRESA=T.CODEMPRESA AND R.CODRUBRO=P.CODRUBRO AND P.CODEMPRESA = ", 1)
        If campo_clave_tablas <> "0" Then
            TextBox1.Tag = campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        End If
    End Sub
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, ByVal sentencia_where As String, Optional ByVal orden As Long = 0)
        Dim dlg As New BuscarCodigo
        Dim SentGeneral As New Funcion.Funcion

        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        dlg.Text = nombre_tabla
        If sentencia_where <> "" Then dlg.sentencia_where = sentencia_where
        dlg.ShowDialog()
        If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim Resultado As parametros
            Resultado = dlg.ResultadoBusqueda
            campo_clave_tablas = Resultado.CodBuscar
        End If
        dlg.Dispose()
    End Sub
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentUbicacion.DsRecorrerDescripcion(TextBox1.Tag, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label5.Text = ""


        CargarGrilla()

    End Sub
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentUbicacion.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CargarGrilla()
    End Sub

#Region " Eventos de Controles "

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If keyascii = 42 Then
            buscar()
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If keyascii = 42 Then
            Dim dlg As New BuscarCodigo
            Dim SentGeneral As New Funcion.Funcion

            CodigoBus = "CODSUCURSAL"
            NumCodigoBus = "NUMSUCURSAL"
            DescripcionBus = "DESSUCURSAL"
            NombretablaBus = "SUCURSAL"
            dlg.Text = "Sucursal"
            dlg.ShowDialog()
            If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim Resultado As parametros
                Resultado = dlg.ResultadoBusqueda
                TextBox2.Tag = Resultado.CodBuscar
                TextBox2.Text = sentfuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                Label5.Text = sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
            End If
            dlg.Dispose()

            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
            End If
        End If
        If keyascii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            TextBox1.Tag = sentfuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else
                Label2.Text = sentfuncion.Descripcion_Tabla("RTRIM(P.DESPRODUCTO) + ' - ' + RTRIM(R.DESRUBRO) + ' - ' + RTRIM(C.DESCOLOR) + ' - ' + RTRIM(T.DESTALLE)", "PRODUCTOS P, RUBRO R, COLOR C,TALLE T", "CODIGOBARRA", TextBox1.Text.Replace("'", "''") & "' AND P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE AND P.TAL_CODEMPRESA=T.CODEMPRESA AND R.CODRUBRO=P.CODRUBRO AND P.CODEMPRESA =" & EmpCodigo & " ----", EmpCodigo)
                CargarGrilla()
            End If
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length = 0 Then Exit Sub
        If TextBox2.Text.Trim <> "" Then
            TextBox2.Tag = sentfuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox2.Focus()
            Else
                'CARGAR DEMAS DATOS
                Label5.Text = sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub CargarGrilla()

        Dim data As New DataSet
        data = sentUbicacion.DsRecorrerUbicacion(TextBox1.Tag, EmpCodigo)
        If dGdetalle.Visible = True And TextBox1.Text <> "" Then
            If data.Tables("Table").Rows.Count <> 0 Then
                Call DGStyle()
                dGdetalle.DataSource = data.Tables("Table")
                Dim fil As Integer = data.Tables("Table").Rows.Count - 1
                Dim cel As New DataGridCell(fil, 0)
                dGdetalle.CurrentCell = cel
            Else
                dGdetalle.TableStyles.Clear()
                dGdetalle.DataSource = Nothing
            End If
        End If


    End Sub
    Public Sub Grilla()
        If dGdetalle.Visible Then
            dGdetalle.Visible = False
            TextBox2.Visible = True
            TextBox3.Visible = True
            Label3.Visible = True
            Label4.Visible = True
            Label5.Visible = True
        Else
            dGdetalle.Visible = True
            CargarGrilla()
        End If


    End Sub
    Private Sub DGStyle()
        Dim TStyle As New DataGridTableStyle
        TStyle.MappingName = "Table"
        TStyle.AlternatingBackColor = Color.LightGray
        Dim Column_Text As New DataGridTextBoxColumn
        Column_Text.MappingName = "NUMSUCURSAL"
        Column_Text.HeaderText = "Sucursal"
        Column_Text.Width = 80
        TStyle.GridColumnStyles.Add(Column_Text)
        Column_Text = New DataGridTextBoxColumn
        Column_Text.MappingName = "DESSUCURSAL"
        Column_Text.HeaderText = "Descripcion"
        Column_Text.Width = 200
        TStyle.GridColumnStyles.Add(Column_Text)
        Column_Text = New DataGridTextBoxColumn
        Column_Text.MappingName = "UBICACION"
        Column_Text.HeaderText = "Ubicacion"
        Column_Text.Width = 200
        TStyle.GridColumnStyles.Add(Column_Text)
        TStyle.SelectionBackColor = Color.PaleGreen
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(TStyle)
        dGdetalle.ReadOnly = True
        dGdetalle.CaptionText = "Ubicación"
    End Sub
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dGdetalle.MouseUp
        Try
            Dim hti As DataGrid.HitTestInfo

            Dim Grid As DataGrid = CType(sender, DataGrid)
            hti = Grid.HitTest(e.X, e.Y)
            TextBox2.Text = dGdetalle.Item(hti.Row, 0)
            TextBox2.Tag = sentfuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            Label5.Text = dGdetalle.Item(hti.Row, 1)
            TextBox3.Text = dGdetalle.Item(hti.Row, 2)
            dGdetalle.Select(hti.Row) 'Haciendo "Select" muestra la select
            cmdSiguiente.Enabled = True
        Catch
        Finally
        End Try
    End Sub
#End Region

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
    ''' <summary>Where the product on screen (all products when none) stands in each branch, in the report viewer.</summary>
    Private Sub InformeUbicacionProducto()
        Principal.MostrarInforme(New infUbicacionProducto, Principal.informe.InfUbicacionProducto(CLng(Val(TextBox1.Tag & ""))))
    End Sub

End Class
End Namespace
