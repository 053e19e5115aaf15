' Builds a stock replenishment (reposición) entry form that paints a diagonal two-colour gradient
' behind its controls and keeps the two colours per form in an XML settings file next to the
' executing assembly. Configuraciones reads the colours, ColorChanged records every change in
' Color1 and Color2, and _Closing writes them back. On load, Texto creates the working tables,
' sets captions and registers the key handlers, and Nuevo then clears the form, fills default
' values and switches the buttons into edit mode. HabilitarBotones and DeshabilitarBotones switch
' between browse mode and edit mode, and Limpiar, LimpiarDetalle and LimpiarDatabinds reset the
' header, the detail line and the bindings.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports LaMarvin.Windows.Forms
imports System.IO
imports System.Xml
Imports BD.BD
imports System.Reflection
Imports Reportes.Reportes

#End Region

namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

#Region "Variables"


#End Region
#Region "Volcar Colores Y Tamaño"
    'Permite que el Color elegido aparezca en el fondo del formulario
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the gradient at once, and the colour names stored here are what
        ' _Closing later saves to the settings file.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    'NO Permite que los TabPage oculten el Gradiente
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            ' The brush spans the whole client area, from TopLeftColor at the top-left corner to
            ' BottomRightColor at the bottom-right, and the base method is not called, so the
            ' default background never covers the gradient.
            b = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch : Finally
            ' The brush is disposed in Finally, so a failure while painting still releases it.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    'Permite que se redimencionen las columnas del Grid
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Errors from MakeDataStyle are ignored so that a resize always goes on to the repaint
            ' below.
            MakeDataStyle()
        Catch ex As Exception
        End Try
        ' Repaints so the gradient is redrawn to the new client size.
        Me.Refresh()
    End Sub
    'Permite cargar las Configuraciones del Formulario
    Private Sub Configuraciones()
        Dim Directorio As Assembly = Assembly.GetExecutingAssembly
        Dim infoReader1 As System.IO.FileInfo
        infoReader1 = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Directorio.Location) & "\ElriVo.xml")
        Dim documento1 As New XmlDocument
        ' With no resolver, loading does not fetch external resources such as DTDs referenced by
        ' the file.
        documento1.XmlResolver = Nothing
        documento1.Load(infoReader1.FullName)
        Dim nodo As XmlNode


        ' Only "add" children of configuration/Usuario are read, and keys are prefixed with the
        ' form's Name: for a form named ReposicionNuevo the keys are "ReposicionNuevoColor1" and
        ' "ReposicionNuevoColor2".
        For Each nodo In documento1.item("configuration").item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color1") Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color2") Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If


            End If
        Next

    End Sub
#End Region
    'Permite cargar el Formulario
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto must run first because it creates the DataTables and registers the key handlers
        ' before Nuevo resets the form.
        Texto()
        Nuevo()
        Me.ActiveControl = TextBox3
        TextBox3.Focus()
        TextBox3.Select()
        TextBox3.Focus()
    End Sub

    'Al cerrar el formulario
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Directorio As Assembly = Assembly.GetExecutingAssembly
        Dim infoReader1 As System.IO.FileInfo
        infoReader1 = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(Directorio.Location) & "\ElriVo.xml")
        Dim documento As New XmlDocument
        documento.XmlResolver = Nothing
        documento.Load(infoReader1.FullName)
        Dim nodo As XmlNode
        ' Only existing entries with matching keys are updated; if the file has no such key,
        ' nothing is added and the colours are not kept.
        For Each nodo In documento.item("configuration").item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color1") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = (Me.Name.ToString + "Color2") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If


            End If
        Next

        ' The file is rewritten in place on every close, even when the colours were not changed.
        documento.Save(infoReader1.FullName)

    End Sub
    'Inicio Procedimientos Y Funciones Propias
    'Salir con el ESC
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives 27 for the Escape character, which equals Keys.Escape, so only Escape is acted
        ' on.
        Select Case Asc(e.KeyChar)
            Case Keys.Escape
                ' In edit mode, where Cancelar is enabled, Escape cancels the edit; in browse mode
                ' it closes the form.
                If cmdCancelar.Enabled = True Then
                    Cancelar()
                Else
                    Me.Close()
                End If
        End Select
    End Sub
    'Permite Limpiar los Elementos del Formulario
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox36.Text = ""
        TextBox14.Text = ""
        Fecha3.ResetText()
        detReposicionPos.Rows.Clear()
        detReposicionNeg.Rows.Clear()
        detReposicionDetSucursal.Rows.Clear()
        detReposicionDetSucursalVenc.Rows.Clear()

        ' Styles and data sources of all four grids are removed so that no rows or columns from
        ' the previous document stay on screen.
        dgDetSucursal.TableStyles.Clear()
        dgDetSucursal.DataSource = Nothing

        dgNegativo.TableStyles.Clear()
        dgNegativo.DataSource = Nothing

        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        dgSucVenc.TableStyles.Clear()
        dgSucVenc.DataSource = Nothing


        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha2.ResetText()
        Fecha4.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda11.Text = ""

        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        TextBox9.Text = ""

        Label29.Text = ""
        TextBox13.Text = ""
        ' The save button's caption is blanked here; Nuevo and Modificar set it again to show
        ' which kind of save comes next.
        cmdGrabar.Text = ""
        ' Estado and EstadoDetalle go back to 0, the same value Nuevo sets for a new document.
        Estado = 0
        EstadoDetalle = 0
    End Sub
    Public Sub LimpiarDatabinds()
        ' Clearing must come before binding these controls again, since Windows Forms throws when
        ' a property that is already bound gets a second binding.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox36.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Fecha3.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        Fecha4.DataBindings.Clear()

        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label29.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub
    Private Sub LimpiarDetalle()
        ' Volcar1 and Borrar1 are placed in front of Volcar2 and Borrar2, so the first button of
        ' each pair is the one shown where they overlap.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox36.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda13.Text = ""
        TextBox14.Text = ""
        Fecha3.ResetText()
        TxtMoneda16.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

    End Sub
    'Permite cargar los textos del Formulario
    Private Sub Texto()
        ' New empty tables are created on every load, so nothing carries over from an earlier use
        ' of the form.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        dtVentas = New DataTable("VENTAS")
        dtTransferencias = New DataTable("TRANSFERENCIAS")
        Label1.Text = "Origen*"
        Label4.Text = "Destino*"
        Label6.Text = "Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion"
        Label17.Text = "Producto*"
        Label15.Text = "Cantidad"
        Label14.Text = "Promedio de Vta"
        Label13.Text = "Existencia"
        Label18.Text = "Total Reposicion"
        Label16.Text = "Observación"
        Label19.Text = "Vencimiento"
        Label20.Text = "Lote"
        Label22.Text = "Desde Fecha Venta"
        Label23.Text = "Hasta Fecha Venta"
        Label24.Text = "Dias Stock a Mantener"
        Label25.Text = "Dias Stock Tope"
        Label26.Text = "Dias Venta"
        Label28.Text = "Total Transf."
        Label31.Text = "Total Det. Sucursal"
        CheckBox1.Text = "Laboratorio"
        Label30.Text = "Laboratorio/Proveedor*"

        ' The three quantity boxes use CANDECIMALESCANTIDAD decimals, not the setting the other
        ' amount boxes keep.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda10.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda11.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TextBox8.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TextBox9.ReadOnly = False
        ' TextBox12 holds the computed number of sales days, so it is disabled for direct typing.
        TextBox12.Enabled = False
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label12.ForeColor = System.Drawing.Color.IndianRed

        ' Handlers are attached here and not with Handles, so calling Texto more than once would
        ' run Salir and Opciones twice for each key.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub
    'Permite Habilitar los Botones del Formulario
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        ' Browse mode: saving and cancelling are off and navigation is on, while cmdModificar is
        ' left as it was.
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
    End Sub
    'Permite Deshabilitar los Botones del Formulario
    Public Sub DeshabilitarBotones()
        ' Edit mode is the reverse of HabilitarBotones and also turns off cmdModificar, so a
        ' document being edited cannot be left through navigation.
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
    End Sub
    'Permite que al Hacer click en Nuevo los Elementos vuelvan a su forma original
    Private Sub Nuevo()
        Limpiar()
        LimpiarDetalle()
        ' Origin and destination both start as the current branch, with SucCodigo in Tag, the
        ' branch number in Text and its description in the label.
        TextBox1.Tag = SucCodigo
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Estado = 0
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        ' The & makes G the access key, and this caption marks a new document where Modificar sets
        ' "&Grabar Mod.".
        cmdGrabar.Text = "&Grabar"
        Fecha1.Text = Now.ToShortDateString
        Label12.Text = UsuDescripcion
        MonedaPredeterminada()
        TextBox3.Text = "REP"
        ' The days of stock to keep and the stock ceiling come from configuration row "1" for the
        ' current company.
        TextBox10.text = Principal.funcion.Validar_Tabla("STOCKMANTENER", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo).ToString
        TextBox11.text = Principal.funcion.Validar_Tabla("STOCKTOPE", "VENTASCONFIG", "CODCONFIG", "1", Principal.EmpCodigo).ToString
        Dim desde As Date
        Dim FechaActual As Date

        ' Converting through the short date string drops the time of day, so the date arithmetic
        ' below works on whole days.
        FechaActual = CDate(Now.ToShortDateString.ToString)

        FechaActual = FechaActual.AddDays(-1)

        desde = FechaActual
        ' The sales period ends yesterday and starts 60 days before that: if today is day D,
        ' Fecha4 is D-1, Fecha2 is D-61 and DateDiff gives 60 days.
        desde = desde.AddDays(-60)
        Fecha2.text = CStr(desde)
        Fecha4.text = CStr(FechaActual)
        dim dias as Integer = datediff("d", Fecha2.FechaCadena, Fecha4.FechaCadena )
        TextBox12.text = dias.tostring
        PnPositivo.Visible = True
        PnPositivo.bringtofront
        TextBox3.Focus()
        ModuloCodigo = "Ver Informe Reposicion"
        ' A result of 0 from the permission check for "Ver Informe Reposicion" hides the report
        ' link for this user.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            LinkLabel2.Visible = False
        End If
    End Sub
    'Permite que el usuario pueda modificar Datos del Comprobante
    Private Sub Modificar()

        ' If the user answers No, the form stays in browse mode and nothing changes.
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "REPOSICION") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            ' This caption tells the save step that the current document is being modified, not
            ' created.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub

End Class
End Namespace
