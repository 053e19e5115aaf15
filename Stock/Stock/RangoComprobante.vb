' Shows a form where the user enters from/to ranges for Sucursal, Tipo Comprobante, Nro.
' Comprobante and date, then prints the matching vouchers straight to a printer through a Crystal
' Reports document. On load it styles the controls, clears the fields, sets the captions, and
' reads the window state and gradient colours from ElriVo.xml; on closing it writes them back. The
' Sucursal and Tipo Comprobante boxes open a Buscar lookup on '*', and the chosen code passes
' through campo_clave_tablas. Printing runs Validaciones, then ArmarCondicion, then PrintReport,
' whose data comes from Impfactura, so condiciones must be rebuilt before each print. Option
' Compare Text makes every string = and > comparison in this class case-insensitive.
Option Compare Text
Imports System
Imports System.IO
Imports System.Reflection
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Convert
Imports SentInformes
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class RangoComprobante
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "
    Dim SentInformes As New Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filter text rebuilt from scratch by ArmarCondicion on every print, with each clause starting
    ''' with "AND " and ending with a space; Impfactura passes it on to ImpNotaDebitoUltimo as it
    ''' stands.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Passed to ImpNotaDebitoUltimo alongside condiciones; nothing in this form assigns it, so its
    ''' initial empty value is what gets passed.
    ''' </summary>
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Holds the code returned by the last accepted Buscar lookup, and each '*' handler reads it
    ''' right after buscar_tabla. Limpiar assigns the number 0, which becomes the string "0".
    ''' </summary>
    Dim campo_clave_tablas As String
    ''' <summary>
    ''' Set by every buscar_tabla call, so it always reflects the most recent lookup; the KeyPress
    ''' handlers read it straight away to decide whether to rebind their box.
    ''' </summary>
    Dim busqueda_aceptada As Boolean = False
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New System.Data.DataSet
    Dim DsMover As New System.Data.DataSet
    ''' <summary>
    ''' Colour names captured in ColorChanged and written into ElriVo.xml when the form closes; they
    ''' stay Nothing until a ColorChanged event has fired.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim decimales As Integer
    Dim candecimales As Integer


#End Region



    ''' <summary>
    ''' Repaints with the new gradient and records both colour names so the closing handler can save
    ''' them. Color.Name gives the known-colour name where there is one, otherwise a hex ARGB
    ''' string.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area; the base method is not called, so nothing else is
    ''' painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        ' LinearGradientBrush throws for an empty rectangle, for example when the client area has
        ' zero width while minimised; the empty Catch skips painting in that case, and Finally
        ' still disposes any brush that was created.
        Try
            b = New LinearGradientBrush(ClientRectangle, _
             TopLeftColor.Color, BottomRightColor.Color, _
             LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            If b Is Nothing = False Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a resize must force a full repaint or the
    ''' old gradient would be stretched or left partly drawn.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
#Region " Funciones y Procedimientos "
    ''' <summary>
    ''' This reads ElriVo.xml from the folder of the executing assembly. Only the add entries under
    ''' configuration/Usuario are read. A value of "1" maximizes the window, and any other value
    ''' leaves it normal.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Archivo, Ubicacion As String
        Dim Ensamblado As [Assembly]

        ' The file path is the directory of this assembly plus "\ElriVo.xml". A missing file or a
        ' missing configuration/Usuario element makes Load or the For Each throw, and nothing here
        ' catches that.
        Ensamblado = [Assembly].GetExecutingAssembly()
        Ubicacion = Ensamblado.Location
        Archivo = Ubicacion
        Archivo = System.IO.Path.GetDirectoryName(Ubicacion)

        Dim ficherolectura As New System.IO.FileInfo(Archivo & "\ElriVo.xml")

        Dim ficheroxml As New XmlDocument

        'cargamos el documento xml
        ficheroxml.Load(ficherolectura.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In ficheroxml("configuration")("Usuario")
            'comprobamos que nodo es
            If Nodo.Name = "add" Then
                ' Each add entry is tested against all three keys independently, so their order in
                ' the file does not matter; keys not listed here are ignored.
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComprobante" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComprobanteColor1" Then
                    ' Color.FromName takes whatever name the closing handler saved from Color1 or
                    ' Color2.
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComprobanteColor2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reopens the same file, changes the value attribute of the three
    ''' matching add entries, and saves. Keys that are absent from the file are not created, so they
    ''' are never persisted.
    ''' </summary>
    Private Sub RangoComprobante_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Archivo, Ubicacion As String
        Dim Ensamblado As [Assembly]

        Ensamblado = [Assembly].GetExecutingAssembly()
        Ubicacion = Ensamblado.Location
        Archivo = Ubicacion
        Archivo = System.IO.Path.GetDirectoryName(Ubicacion)

        Dim ficherolectura As New System.IO.FileInfo(Archivo & "\ElriVo.xml")

        Dim ficheroxml As New XmlDocument

        'cargamos el documento xml
        ficheroxml.Load(ficherolectura.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In ficheroxml("configuration")("Usuario")
            'comprobamos que nodo es
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComprobante" Then
                    ' Any state other than Maximized, including Minimized, is saved as "0", and
                    ' Configuraciones reopens it as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComprobanteColor1" Then
                    ' Writes whatever Color1 and Color2 hold at close time, which is the last
                    ' colour chosen through ColorChanged during this session.
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComprobanteColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ficheroxml.Save(ficherolectura.FullName)
    End Sub


    ''' <summary>
    ''' Styles only the direct children of the given control and does not recurse, so controls
    ''' nested inside a GroupBox or Panel keep their designer fonts. Matching is by exact runtime
    ''' type name, so a subclass with a different name is skipped. Each size is its TAMANO value
    ''' plus 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentColor As New Funcion.Funcion
        Dim tmn1 As Single = TAMANO1 + 0.25
        Dim TMN2 As Single = TAMANO2 + 0.25
        Dim tmn3 As Single = TAMANO3 + 0.25
        Dim tmn4 As Single = TAMANO4 + 0.25
        Dim objeto As System.Windows.Forms.Control
        For Each objeto In elControl.Controls

            If objeto.GetType.Name = "TextBox" Or objeto.GetType.Name = "RadioButton" Or objeto.GetType.Name = "TxtConta" Or objeto.GetType.Name = "ComboBox" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", tmn1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The CONCOLOR value is split into red, green and blue by the Funcion helpers.
                ' Each part goes through CType to Byte, so a component outside 0 to 255 raises
                ' OverflowException rather than being clamped.
                objeto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentColor.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentColor.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentColor.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If objeto.GetType.Name = "Label" Or objeto.GetType.Name = "GroupBox" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", TMN2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentColor.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentColor.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentColor.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If objeto.GetType.Name = "CheckBox" Then
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", tmn1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentColor.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentColor.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentColor.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If objeto.GetType.Name = "Button" Then 'colorear botones
                objeto.Font = New System.Drawing.Font("Microsoft Sans Serif", tmn3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                objeto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentColor.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentColor.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentColor.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A message of exactly "0" shows nothing. This lets the Validated handlers pass the results of
    ''' descripcion_rango and validacion_rango_informe through unchanged, so a "0" result produces
    ''' no popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not mensaje_desplegar = "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' After clearing, TextBox16 is filled with today's short date, so a fresh form defaults the
    ''' date range to end today. Focus returns to the first box.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = "" 'sucursal desde
        Me.TextBox2.Text = "" 'sucursal hasta
        Me.TextBox7.Text = "" 'tipo comprobante desde
        Me.TextBox8.Text = "" ' tipo comprobante hasta
        Me.TextBox9.Text = "" 'comprobante desde
        Me.TextBox10.Text = "" 'comprobante hasta
        Me.TextBox15.Text = "" 'fecha inicio
        Me.TextBox16.Text = "" 'fecha fin
        Me.Label18.Text = ""
        Me.Label21.Text = ""
        Me.Label30.Text = ""
        Me.Label33.Text = ""
        ' campo_clave_tablas is a String, so this stores "0", the same text that Descripcion_Tabla
        ' results are checked against elsewhere.
        campo_clave_tablas = 0
        fecha_ingreso = False
        TextBox16.Text = Now.ToShortDateString()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the user-facing captions and tooltips at load; the range labels and buttons get their
    ''' text here rather than from the designer.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Sucursal"
        Label4.Text = "Tipo Comprobante"
        Label5.Text = "Nro. Comprobante"

        Label12.Text = "Desde"
        Label13.Text = "Hasta"

        cmdImprimir.Text = "&Imprimir"
        Tool.SetToolTip(cmdImprimir, "Emite los comprobantes")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
#End Region

    ''' <summary>
    ''' The order matters: styling runs before the captions are set, and Configuraciones runs last
    ''' so the saved window state and colours override the designer defaults.
    ''' </summary>
    Private Sub RangoComprobante_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()

    End Sub

#Region " Procedimientos y funciones del form "
    ''' <summary>
    ''' campo_clave_tablas changes only when the dialog returns OK. On cancel it keeps the previous
    ''' key, and busqueda_aceptada tells the caller to leave the box as it was.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim objeto_busqueda As Buscar
        objeto_busqueda = New Buscar
        Dim funcion As New Funcion.Funcion

        objeto_busqueda.Text = nombre_tabla

        ' The lookup grid is filled from funcion.Buscar with the code, number and description
        ' columns, the table, EmpCodigo and the optional sort; the default ordenbusqueda of 0 is
        ' passed as is.
        objeto_busqueda.Cargar_Datos(funcion.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, EmpCodigo, ordenbusqueda))

        ' ShowDialog blocks until the user closes the lookup, so DialogResult is final when it is
        ' read on the next lines.
        objeto_busqueda.ShowDialog()

        busqueda_aceptada = (objeto_busqueda.DialogResult = Windows.Forms.DialogResult.OK)
        If objeto_busqueda.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado_busqueda As parametros = objeto_busqueda.ResultadoBusqueda
            Me.campo_clave_tablas = resultado_busqueda.CodBuscar
        End If
        objeto_busqueda.Dispose()
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox2, '*' (character 42) opens the SUCURSAL lookup, and a null character
    ''' is swallowed. The other '*' handlers follow the same pattern for their own table and label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox2.Focus()
        End If
        If Tecla = 42 Then
            Dim dtsFabricacion As New System.Data.DataSet
            Me.buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' When the lookup is cancelled the '*' is still swallowed, so it never reaches the
            ' box, and the existing text and binding stay as they were.
            If Not busqueda_aceptada Then e.Handled = True : Exit Sub
            ' Clearing the bindings first is required: Windows Forms rejects a second Text binding
            ' on the same control, so a repeated '*' would otherwise throw.
            TextBox1.DataBindings.Clear()
            dtsFabricacion.Dispose()
            dtsFabricacion.Clear()
            ' The dataset for the chosen code is bound through its "Table" table's NUMCODIGO
            ' column, so the box shows that value instead of the typed text.
            dtsFabricacion = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsFabricacion, "Table.NUMCODIGO"))
            Me.Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo, True)
            ' A description of "0" is shown as an empty label, the same as an empty result.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' Same lookup flow as TextBox1 for the upper Sucursal bound, with its description going to
    ''' Label30. Enter moves on to the Tipo Comprobante pair.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox7.Focus()
        End If
        If Tecla = 42 Then
            Dim dtsFabricacion As New System.Data.DataSet
            Me.buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If Not busqueda_aceptada Then e.Handled = True : Exit Sub
            TextBox2.DataBindings.Clear()
            dtsFabricacion.Dispose()
            dtsFabricacion.Clear()
            dtsFabricacion = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsFabricacion, "Table.NUMCODIGO"))
            Me.Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo, True)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower Tipo Comprobante bound: looks up TIPOCOMPROBANTE, binds NUMTIPOCOMPRO through
    ''' NUMCODIGO and describes the choice in Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox8.Focus()
        End If
        If Tecla = 42 Then
            Dim dtsFabricacion As New System.Data.DataSet
            Me.buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Not busqueda_aceptada Then e.Handled = True : Exit Sub
            TextBox7.DataBindings.Clear()
            dtsFabricacion.Dispose()
            dtsFabricacion.Clear()
            dtsFabricacion = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsFabricacion, "Table.NUMCODIGO"))
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo, True)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper Tipo Comprobante bound, with its description in Label33. Enter continues to the
    ''' voucher-number boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox9.Focus()
        End If
        If Tecla = 42 Then
            Dim dtsFabricacion As New System.Data.DataSet
            Me.buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            If Not busqueda_aceptada Then e.Handled = True : Exit Sub
            TextBox8.DataBindings.Clear()
            dtsFabricacion.Dispose()
            dtsFabricacion.Clear()
            dtsFabricacion = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsFabricacion, "Table.NUMCODIGO"))
            Me.Label33.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo, True)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The voucher-number boxes have no '*' lookup; they only handle Enter navigation and swallow a
    ''' null character.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox10.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox15.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Up and Down arrows cycle through the boxes in the order 1, 2, 7, 8, 9, 10, 15, 16 and back
    ''' to 1. Enter follows the same order except that TextBox16 hands focus to cmdImprimir.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select

    End Sub
#End Region

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub


    ''' <summary>
    ''' Nothing is built or printed when Validaciones fails. ArmarCondicion must run before printing
    ''' because Impfactura reads condiciones as it was last built.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ImprimeComprobantesDirecto()
        End If

    End Sub

#Region "Directo a Impresora "

    Sub ImprimeComprobantesDirecto()

        PrintReport(nomImpresora)
    End Sub

    ''' <summary>
    ''' Margins are zeroed and applied before printing. PrintToPrinter(1, False, 0, 0) prints one
    ''' uncollated copy, and start and end pages of 0 mean all pages. The report is closed and
    ''' disposed so its engine resources are released after each print.
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String)
        Dim crxMainReport As impNotaDebito3
        Dim PageMargins As PageMargins
        crxMainReport = New impNotaDebito3
        PageMargins = crxMainReport.PrintOptions.PageMargins
        PageMargins.bottomMargin = 0
        PageMargins.leftMargin = 0
        PageMargins.rightMargin = 0
        PageMargins.topMargin = 0
        crxMainReport.PrintOptions.ApplyPageMargins(PageMargins)
        ' The data source is built at print time from the current box and label texts, so the
        ' report reflects whatever the user sees when the button is pressed.
        crxMainReport.SetDataSource(Impfactura())
        crxMainReport.PrintOptions.PrinterName = printerName
        crxMainReport.PrintToPrinter(1, False, 0, 0)
        crxMainReport.Close()
        crxMainReport.Dispose()
    End Sub

#End Region

#Region "Impresiones Ultimo Usado "
    ''' <summary>
    ''' Builds the schema path and asks ImpNotaDebitoUltimo for the data, passing every range box,
    ''' the description labels, CANDECIMALESIMPORTE, condiciones and orden.
    ''' </summary>
    Function Impfactura() As System.Data.DataSet
        Dim str As String
        Dim ann As New Funcion.Sistema
        Dim SentInformes As New Informes
        Dim verinformes As New VerInformes
        ' We establish the path
        str = ann.AppPath(False)

        ' Strips a trailing "bin" together with the separator before it (four characters), matched
        ' case-insensitively under Option Compare Text. For example "C:\App\bin" becomes "C:\App",
        ' and the final path is "C:\App\DsBalance.xsd". The Try has no Catch, so a path shorter
        ' than three characters still raises from Substring.
        Try

            Dim substrdir As String = str.Substring((str.Length - 3), 3)
            If substrdir = "bin" Then
                str = str.Substring(0, (str.Length - 4))
            End If
        Finally
        End Try
        str = str & "\DsBalance.xsd"
        Return SentInformes.ImpNotaDebitoUltimo(str, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, Me.TextBox1.Text, Me.Label18.Text, Me.TextBox2.Text, Me.Label30.Text, Me.TextBox7.Text, Me.Label21.Text, Me.TextBox8.Text, Me.Label33.Text, Me.TextBox9.Text, Me.TextBox10.Text, Me.TextBox15.Text, Me.TextBox16.Text, CANDECIMALESIMPORTE, condiciones, orden)

    End Function


    ''' <summary>
    ''' Builds the same schema path as Impfactura and creates export option objects and a report
    ''' instance, but nothing in this form calls it.
    ''' </summary>
    Sub ImprimeComprobantesExportar()
        Dim str As String
        Dim ann As New Funcion.Sistema
        Dim SentInformes As New Informes
        Dim verinformes As New VerInformes
        Dim objExportOptions As New ExportOptions
        Dim objDiskOpts As New DiskFileDestinationOptions
        Dim objExcelOptions As New ExcelFormatOptions
        Dim objFormatOptPDF As New PdfRtfWordFormatOptions
        Dim objFormatOptHTML As New HTMLFormatOptions
        str = ann.AppPath(False)

        Try

            Dim substrdir As String = str.Substring((str.Length - 3), 3)
            If substrdir = "bin" Then
                str = str.Substring(0, (str.Length - 4))
            End If
        Finally
        End Try
        str = str & "\DsBalance.xsd"
        Dim cryrpt As New VerInformes
        Dim rpt0 As New impNotaDebito3

    End Sub
#End Region

    ''' <summary>
    ''' Each filled bound adds one clause: from becomes &gt;=, to becomes &lt;=, and a filled pair
    ''' adds both. Quotes are doubled before inlining, so "O'B" becomes 'O''B'. Only the Sucursal
    ''' pair compares as numbers, and only when both boxes are numeric.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' Both bounds numeric, for example "3" and "7", gives "AND S.NUMSUCURSAL >= 3 AND
            ' S.NUMSUCURSAL <= 7 ". If either bound is not numeric, both are quoted as text, for
            ' example 'A' and 'C'.
            If IsNumeric(Me.TextBox1.Text) = False Or IsNumeric(Me.TextBox2.Text) = False Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
            Else
                condiciones = condiciones & "AND S.NUMSUCURSAL >= " & LiteralNumerico(Me.TextBox1.Text) & " AND S.NUMSUCURSAL <= " & LiteralNumerico(Me.TextBox2.Text) & " "
            End If

        End If
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
            If IsNumeric(Me.TextBox1.Text) = False Then

            Else

            End If
            ' A single Sucursal bound is always quoted as text, numeric or not, because both
            ' branches of the IsNumeric test above are empty.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Me.TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(Me.TextBox1.Text) = False Then

            Else

            End If
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Me.TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Tipo Comprobante, voucher-number and date bounds are always quoted as text, so their
        ' comparison follows the database's rules for the column type.
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND TC.NUMTIPOCOMPRO >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' AND TC.NUMTIPOCOMPRO <= '" & Me.TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND TC.NUMTIPOCOMPRO >= '" & Me.TextBox7.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND TC.NUMTIPOCOMPRO <= '" & Me.TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.NUMVENTA >= '" & Me.TextBox9.Text.Trim.Replace("'", "''") & "' AND V.NUMVENTA <= '" & Me.TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.NUMVENTA >= '" & Me.TextBox9.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox9.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.NUMVENTA <= '" & Me.TextBox10.Text.Trim.Replace("'", "''") & "' "
        End If
        ' The dates go in as the text in the boxes, which the Validated handlers rewrite into the
        ' current culture's date format.
        If Me.TextBox15.Text.Trim.Length <> 0 And Me.TextBox16.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= '" & Me.TextBox15.Text.Trim.Replace("'", "''") & "' AND V.FECHAVENTA <= '" & Me.TextBox16.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox15.Text.Trim.Length <> 0 And Me.TextBox16.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= '" & Me.TextBox15.Text.Trim.Replace("'", "''") & "' "
        End If
        If Me.TextBox15.Text.Trim.Length = 0 And Me.TextBox16.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= '" & Me.TextBox16.Text.Trim.Replace("'", "''") & "' "
        End If

    End Sub
    ''' <summary>
    ''' CDbl parses with the current culture and the result is written with the invariant culture,
    ''' so the SQL always uses '.' as the decimal point: "1,5" under a comma-decimal culture becomes
    ''' "1.5". Text that CDbl cannot parse throws.
    ''' </summary>
    Private Function LiteralNumerico(ByVal valor As String) As String
        Return CDbl(valor.Trim).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Checks only the Sucursal pair, and only when both bounds are filled; the other pairs are
    ''' checked in their Validated handlers.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(Me.TextBox1.Text) = True And IsNumeric(Me.TextBox2.Text) = True Then
                ' Val compares numerically, so "10" against "9" is rejected because 10 > 9, while
                ' a text comparison would have let it pass.
                If Val(Me.TextBox1.Text) > Val(Me.TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                ' Text comparison under Option Compare Text ignores case, so "B" against "a" is
                ' rejected because b sorts after a.
                If Me.TextBox1.Text > Me.TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Runs after focus leaves TextBox1. It refreshes the description label from SUCURSAL, then
    ''' re-checks the pair; both results go through Mensaje, so a "0" result stays silent.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
    End Sub


    ''' <summary>
    ''' Re-checks the same TextBox1/TextBox2 pair, so a bad range is reported whichever bound was
    ''' edited last.
    ''' </summary>
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox2, Me.Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
    End Sub
    ''' <summary>
    ''' Same as the Sucursal handlers, but against TIPOCOMPROBANTE with Label21 and Label33 as the
    ''' description labels.
    ''' </summary>
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox7, Me.Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox8))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox8, Me.Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox8))
    End Sub
    ''' <summary>
    ''' CDate parses with the current culture, and assigning the Date back to Text turns it into
    ''' that culture's standard text, so the box holds a normalised date. Any parse failure, in
    ''' either box, lands in the Catch.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If Me.TextBox15.Text.Trim.Length <> 0 Then
            Try
                Me.TextBox15.Text = CDate(Me.TextBox15.Text)
                If Me.TextBox16.Text.Trim.Length <> 0 Then
                    ' An inverted range only warns and refocuses the box; the text is kept, and
                    ' Validaciones does not recheck dates, so printing can still go ahead.
                    If CDate(Me.TextBox16.Text) < CDate(Me.TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        Me.TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                Me.TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If Me.TextBox16.Text.Trim.Length <> 0 Then
            Try
                Me.TextBox16.Text = CDate(Me.TextBox16.Text)
                If Me.TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(Me.TextBox15.Text) > CDate(Me.TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        Me.TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                Me.TextBox16.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox16, '*' fills today's date in dd/MM/yyyy form, and a null character is
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            TextBox16.Focus()
        End If

        If Tecla = 42 Then
            Me.TextBox15.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True

        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to cmdImprimir, which ends the entry cycle; '*' fills today's date.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If Tecla = 13 Then
            cmdImprimir.Focus()
        End If

        If Tecla = 42 Then
            Me.TextBox16.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select

    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Builds the date from three separate Format(Now, ...) calls, giving zero-padded day, month
    ''' and four-digit year. For example, day 5 of month 3 gives "05/03/" followed by the year.
    ''' </summary>
    Private Function funFecha() As String
        Dim fechaActual As String

        fechaActual = Format(Now, "dd")
        fechaActual = fechaActual & "/" & Format(Now, "MM")
        fechaActual = fechaActual & "/" & Format(Now, "yyyy")
        Return fechaActual
    End Function
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub
End Class
End Namespace
