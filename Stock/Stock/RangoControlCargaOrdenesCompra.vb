' Collects ranges of branch, supplier, voucher type, currency, purchase-order number and date,
' plus an order state and a sort key, then opens a Crystal report of purchase orders in a chosen
' report currency and rate. On load the form styles its direct child controls, clears the
' criteria, sets captions and applies the saved window state and gradient colors from ElriVo.xml.
' Closing writes those settings back. Each field moves focus on Enter and the arrow keys, and
' opens a lookup on '*'; Validated handlers fill descriptions and normalize dates. Mostrar runs
' Validaciones, then ArmarCondicion, which fills the condiciones and orden fields, then
' OrdenesCompra, which hands them to the report. Option Compare Text makes every string = and > in
' this file case-insensitive.
Option Compare Text
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.math
Imports System.Windows.Forms.Control
Imports System.IO
Imports System.xml
Imports System.Drawing.Drawing2D

Namespace stock
Partial Public Class RangoControlCargaOrdenesCompra
  Inherits System.Windows.Forms.Form

  Dim SentInformes As New SentInformes.Informes
  Dim sentFuncion As New Funcion.Funcion
  ''' <summary>
  ''' SQL fragment made of ' AND ...' tests. ArmarCondicion rebuilds it on every Mostrar and
  ''' OrdenesCompra hands it to the report data; an empty value adds no filter.
  ''' </summary>
  Dim condiciones As String = ""
  ''' <summary>
  ''' Sort suffix chosen by ArmarCondicion from ComboBox1, for example ',COSTO ' or ',COSTO  DESC '.
  ''' It is empty when NINGUNO is chosen.
  ''' </summary>
  Dim orden As String = ""
  Dim existencia As Long = 0
  Dim costo As Long = 0
  Dim moneda_informe As Long = 0
  Dim fecha_ingreso As Boolean
  Dim ann As New Funcion.Sistema
  Dim CargarDatos As Boolean = True
  Dim ds As New DataSet
  Dim DsMover As New DataSet
  ''' <summary>
  ''' Names of the two gradient colors. They are set only when a color picker changes, and Closing
  ''' writes them to ElriVo.xml.
  ''' </summary>
  Private Color1 As String
  Private Color2 As String
  ''' <summary>
  ''' Decimal places passed to the report, set by DecimalMoneda: 0 when the report currency's
  ''' DECIMALES column reads "0", otherwise CANDECIMALESIMPORTE.
  ''' </summary>
  Dim canDecimales As Integer

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

#Region "Colores de Fondo"
  ''' <summary>
  ''' Repaints so the new colors show at once, and keeps each picker's Color.Name so Closing can
  ''' store it and Configuraciones can turn it back into a color with Color.FromName.
  ''' </summary>
  Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
    Me.Refresh()
    Color1 = TopLeftColor.Color.Name.ToString
    Color2 = BottomRightColor.Color.Name.ToString
  End Sub
  ' Description: Paints the background with a gradient between the two selected colors.
  Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
    ' Declared outside the Try so Finally can dispose it; it stays Nothing when the constructor
    ' throws.
    Dim lb As LinearGradientBrush
    ' LinearGradientBrush throws for a rectangle with zero width or height, as when the form is
    ' minimized; the empty Catch then skips that paint instead of failing.
    Try

      ' Paint the background!
      lb = New LinearGradientBrush(ClientRectangle, _
               TopLeftColor.Color, _
               BottomRightColor.Color, _
               LinearGradientMode.ForwardDiagonal)
      e.Graphics.FillRectangle(lb, ClientRectangle)
    Catch
    Finally
      ' Use the Dispose pattern' clean up nicely...
      If lb Is Nothing = False Then lb.Dispose()
    End Try

  End Sub
  ''' <summary>
  ''' The gradient is computed from ClientRectangle, so a resize forces a full repaint to stretch it
  ''' over the new size.
  ''' </summary>
  Private Sub RangoControlCargaOrdenesCompra_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    Me.Refresh()
  End Sub
#End Region

#Region "Mantenimiento de Configuraciones"
  ''' <summary>
  ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist with a
  ''' configuration/Usuario element, or loading the form throws. A value of "1" maximizes the
  ''' window; any other value restores it to normal.
  ''' </summary>
  Public Sub Configuraciones()
    ' The settings file is looked up beside the running assembly, not in the current directory.
    Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
    Dim rutaEnsamblado As String = ensamblado.Location
    Dim iDir As String = rutaEnsamblado
    iDir = System.IO.Path.GetDirectoryName(rutaEnsamblado)
    Dim iFile As New IO.FileInfo(iDir + "\" + "ElriVo.xml")
    Dim xmlDoc As XmlDocument = New XmlDocument
    xmlDoc.Load(iFile.FullName)
    Dim xmlNodoPadre, xmlNodo As XmlNode

    xmlNodoPadre = xmlDoc("configuration")("Usuario")

    ' Every add element is tested against all three keys. Under Option Compare Text the key match
    ' ignores case. A key absent from the file leaves that setting at its designer value.
    For Each xmlNodo In xmlNodoPadre
      If xmlNodo.Name = "add" Then
        If xmlNodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenesCompra" Then
          If xmlNodo.Attributes.GetNamedItem("value").Value = "1" Then
            Me.WindowState = FormWindowState.Maximized
          Else
            Me.WindowState = FormWindowState.Normal
          End If
        End If
        If xmlNodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenesCompraColor1" Then
          ' Assigning the picker's Color is what the gradient reads, so the saved color shows once
          ' the form repaints.
          TopLeftColor.Color = Color.FromName(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
        End If
        If xmlNodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenesCompraColor2" Then
          BottomRightColor.Color = Color.FromName(xmlNodo.Attributes.GetNamedItem("value").Value.ToString)
        End If
      End If
    Next
  End Sub

  ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
  Public Overrides Function ValidateChildren() As Boolean
    Return Validate()
  End Function

  ''' <summary>
  ''' Rereads the same file and rewrites only the values of keys already present, so a key missing
  ''' from the file is never added or saved. The window is stored as 1 only when maximized; a
  ''' minimized form is stored as 0 and reopens as normal.
  ''' </summary>
  Private Sub RangoControlCargaOrdenesCompra_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
    Dim rutaEnsamblado As String = ensamblado.Location
    Dim iDir As String = rutaEnsamblado
    iDir = System.IO.Path.GetDirectoryName(rutaEnsamblado)
    Dim iFile As New IO.FileInfo(iDir + "\" + "ElriVo.xml")
    Dim xmlDoc As XmlDocument = New XmlDocument
    xmlDoc.Load(iFile.FullName)
    Dim xmlNodoPadre, xmlNodo As XmlNode

    xmlNodoPadre = xmlDoc("configuration")("Usuario")

    For Each xmlNodo In xmlNodoPadre
      If xmlNodo.Name = "add" Then
        If xmlNodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenesCompra" Then
          If Me.WindowState = FormWindowState.Maximized Then
            xmlNodo.Attributes.GetNamedItem("value").Value = "1"
          Else
            xmlNodo.Attributes.GetNamedItem("value").Value = "0"
          End If
        End If
        If xmlNodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenesCompraColor1" Then
          ' Written exactly as ColorChanged captured it during this session.
          xmlNodo.Attributes.GetNamedItem("value").Value = Color1
        End If
        If xmlNodo.Attributes.GetNamedItem("key").Value = "RangoControlCargaOrdenesCompraColor2" Then
          xmlNodo.Attributes.GetNamedItem("value").Value = Color2
        End If
      End If
    Next
    ' The file is rewritten on every close, even when nothing changed.
    xmlDoc.Save(iFile.FullName)
  End Sub
#End Region

#Region "Configuraciones Iniciales"
  ''' <summary>
  ''' Styles only the direct children of elControl by type name; it does not recurse into group
  ''' boxes or panels. It also hooks Salir on each of those children so Escape closes the form. Each
  ''' font size is the matching TAMANO value plus 0.25 point.
  ''' </summary>
  Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim f1 As New Funcion.Funcion
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25
        Dim i As System.Windows.Forms.Control
        For Each i In elControl.Controls
            ' Types are matched by exact type name, so a subclass with another name is left
            ' unstyled. TxtConta and TxtMoneda are matched by their own names.
            If i.GetType.Name = "TextBox" Or i.GetType.Name = "RadioButton" Or i.GetType.Name = "TxtConta" Or i.GetType.Name = "ComboBox" Then
                i.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' The three channels come from ColorRed, ColorGreen and ColorBlue applied to the
                ' same CONCOLOR value.
                i.ForeColor = Color.FromArgb(f1.ColorRed(CONCOLOR1), f1.ColorGreen(CONCOLOR1), f1.ColorBlue(CONCOLOR1))
            End If
            If i.GetType.Name = "Label" Or i.GetType.Name = "GroupBox" Then
                i.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                i.ForeColor = Color.FromArgb(f1.ColorRed(CONCOLOR2), f1.ColorGreen(CONCOLOR2), f1.ColorBlue(CONCOLOR2))
            End If
            If i.GetType.Name = "CheckBox" Then
                i.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                i.ForeColor = Color.FromArgb(f1.ColorRed(CONCOLOR4), f1.ColorGreen(CONCOLOR4), f1.ColorBlue(CONCOLOR4))
            End If
            If i.GetType.Name = "Button" Then
                i.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                i.ForeColor = Color.FromArgb(f1.ColorRed(CONCOLOR3), f1.ColorGreen(CONCOLOR3), f1.ColorBlue(CONCOLOR3))
            End If
            If i.GetType.Name = "TxtMoneda" Then
                i.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                i.ForeColor = Color.FromArgb(f1.ColorRed(CONCOLOR3), f1.ColorGreen(CONCOLOR3), f1.ColorBlue(CONCOLOR3))
            End If
            ' Under Option Compare Text this also matches "ComboBox". A combo box therefore first
            ' gets TAMANO1 and CONCOLOR1 from the first test, and ends with TAMANO3 and CONCOLOR3
            ' here.
            If i.GetType.Name = "Combobox" Then
                i.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                i.ForeColor = Color.FromArgb(f1.ColorRed(CONCOLOR3), f1.ColorGreen(CONCOLOR3), f1.ColorBlue(CONCOLOR3))
            End If
            ' The handler is attached once per call, so calling AsignarEventos a second time would
            ' attach Salir twice to each control.
            AddHandler i.KeyPress, AddressOf Salir
        Next
    End Sub
  ''' <summary>
  ''' Character 27 is Escape; any other key passes through untouched.
  ''' </summary>
  Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Dim keyAscii As Short = CShort(Asc(e.KeyChar))
    If keyAscii = 27 Then
      Me.Close()
    End If
  End Sub
  ''' <summary>
  ''' A message of "0" shows nothing, so callers can pass lookup results straight through. Any other
  ''' text goes to the popup, which shows itself and fades out on its own.
  ''' </summary>
  Sub Mensaje(ByVal mensaje_desplegar As String)
    If mensaje_desplegar <> "0" Then
      WinPopup1.WinPopupTitulo = "ElriVo"
      WinPopup1.WinPopupMensaje = mensaje_desplegar
      WinPopup1.WinPopupAutoHide = True
      WinPopup1.WinPopupGosthSpeed = 25
      WinPopup1.WinPopupAutoShow = True
      WinPopup1.WinPopupGosth = True
    Else
      Exit Sub
    End If
  End Sub

  ''' <summary>
  ''' Resets every criterion and leaves Desde date empty with Hasta set to today, so the default
  ''' date range is everything up to today. Combo lists are cleared before refilling so repeated
  ''' calls do not duplicate items. Finally the default currency, its decimals and its rate are
  ''' reloaded.
  ''' </summary>
  Sub Limpiar()
    TextBox1.Text = ""
    TextBox2.Text = ""
    TextBox3.Text = ""
    TextBox4.Text = ""
    TextBox7.Text = ""
    TextBox8.Text = ""
    TextBox9.Text = ""
    TextBox10.Text = ""
    TextBox11.Text = ""
    TextBox12.Text = ""
    TextBox13.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label7.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label18.Text = ""
        Label19.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label30.Text = ""
    Label31.Text = ""
    Label33.Text = ""
    Label34.Text = ""
        ' Set before MonedaPredeterminada runs, because the rate lookup in MonedaCotizacion is
        ' keyed on this date.
        TextBox16.Text = (Now.ToShortDateString)
        ' Reset here; DecimalMoneda, reached through MonedaPredeterminada, may lower it to 0.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ComboBox3.Items.Clear()
        ComboBox1.Items.Clear()
        cargarcombobox3()
        cargarcombobox1()
        CheckBox3.Checked = False
        ' Clears the last lookup key so a stale result is not reused by the next '*' search.
        Campo_clave_tablas = 0
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

  ''' <summary>
  ''' Captions and tooltips are set in code. The &amp; marks Alt+M and Alt+L as access keys for the
  ''' two buttons.
  ''' </summary>
  Sub texto()
    Me.Label1.Text = "Desde Sucursal"
    Me.Label12.Text = "Hasta Sucursal"
    Me.Label2.Text = "Desde Proveedor"
    Me.Label13.Text = "Hasta Proveedor"
    Me.Label4.Text = "Desde Tipo Comprobante"
    Me.Label16.Text = "Hasta Tipo Comprobante"
    Me.Label5.Text = "Desde Moneda"
    Me.Label23.Text = "Hasta Moneda"
    Me.Label6.Text = "Desde Nro Comprobante"
    Me.Label17.Text = "Hasta Nro Comprobante"
    Me.Label8.Text = "Desde Fecha"
    Me.Label24.Text = "Hasta Fecha"
    Me.Label11.Text = "Moneda Informe"
    Me.Label14.Text = "Cotizacion"
    Me.CheckBox3.Text = "TODOS"
    Me.cmdMostrar.Text = "&Mostrar"
    Me.cmdLimpiar.Text = "&Limpiar"
    Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
    Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

  End Sub
  ''' <summary>
  ''' These texts are also the keys ArmarCondicion matches to pick a sort column, so renaming one
  ''' here needs the same change there. Selecting index 0 raises SelectedIndexChanged, which enables
  ''' CheckBox1.
  ''' </summary>
  Private Sub cargarcombobox1()
    ComboBox1.Items.Add("CODIGO")
    ComboBox1.Items.Add("COSTO")
    ComboBox1.Items.Add("CANTIDAD")
    ComboBox1.Items.Add("DESCRIPCIÓN")
    ComboBox1.Items.Add("NINGUNO")
    ComboBox1.SelectedIndex = 0
  End Sub
  Private Sub cargarcombobox3()
    ComboBox3.Items.Add("PENDIENTE")
    ComboBox3.Items.Add("AUTORIZADO")
    ComboBox3.Items.Add("RECHAZADO")
        ComboBox3.Items.Add("TODOS")
        ComboBox3.SelectedIndex = 0
    End Sub

  ''' <summary>
  ''' Configuraciones runs last so the saved window state and colors replace the designer values set
  ''' earlier.
  ''' </summary>
  Private Sub RangoControlCargaOrdenesCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Call AsignarEventos(Me)
    Call Limpiar()
    Call texto()
    Configuraciones()
  End Sub

#End Region

#Region "Busquedas"
    ''' <summary>
    ''' Stores the column and table names for the search in fields outside this form, then shows
    ''' BuscarCodigo modally and, on OK, copies the chosen key to Campo_clave_tablas. The key is
    ''' reset to 0 first, so a cancelled search leaves 0, which the '&lt;&gt; 0' checks in this form
    ''' read as no choice.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscar As New BuscarCodigo
        Dim funcionBusqueda As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros
            result = buscar.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        buscar.Dispose()
    End Sub
#End Region

#Region "Llenados de Text Box"
    ''' <summary>
    ''' Enter moves to Hasta Sucursal and '*' opens the branch lookup. Only the '*' is swallowed;
    ''' Enter still reaches the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox2.Focus()
        End If

        If keyAscii = 42 Then
            ' The lookup answers through Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas. A key of 0 means nothing was picked, and the box keeps its
            ' text. Tag holds the internal key, while Text shows the number that ArmarCondicion
            ' compares.
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing keyAscii makes the check below set Handled, so the '*' itself is never typed
            ' into the box.
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the Hasta branch; Enter moves on to Desde Proveedor in TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox3.Focus()
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox4.Focus()
        End If

        If keyAscii = 42 Then
            ' The description column is an SQL expression, so the label shows the trimmed surname,
            ' a comma and the trimmed name.
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter goes to TextBox7, the Desde voucher type. The focus chain follows screen order, not
    ''' box numbers.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox7.Focus()
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox8.Focus()
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter leaves the voucher-type range for the order-number range in TextBox11.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox11.Focus()
        End If

        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Currency range. Enter from Hasta (TextBox10) goes on to the Desde date in TextBox15.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox10.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox15.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' For the order-number lookup, the description is FECHAORDEN converted with CONVERT style 103
    ''' (dd/mm/yyyy), so the label shows the order's date.
    ''' </summary>
    Private Sub TextBoX11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox12.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("ORDENCOMPRA", "CONVERT(VARCHAR(10),FECHAORDEN,103)", "CODORDENCOMPRA", "NUMORDENCOMPRA", "Buscar Orden", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter leaves the order range for the currency range in TextBox9, matching the arrow-key
    ''' chain.
    ''' </summary>
    Private Sub TextBoX12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox9.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("ORDENCOMPRA", "CONVERT(VARCHAR(10),FECHAORDEN,103)", "CODORDENCOMPRA", "NUMORDENCOMPRA", "Buscar Orden", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, '/', Backspace, Enter, space and '*'; any other character is dropped by
    ''' zeroing keyAscii.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim parte As String = "/0123456789" & Chr(8) & Chr(13) & " *"
        If (InStr(parte, Chr(keyAscii), CompareMethod.Text) = 0) Then
            keyAscii = 0
        Else
            ' This reads as "a digit, and the length
            ' is 2 or 5". The slash is added before the typed character lands, so typing eight
            ' digits gives the dd/mm/yyyy shape that fills MaxLength 10.
            If keyAscii >= 48 And keyAscii <= 57 And Not TextBox15.Text.EndsWith("/") And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then _
                TextBox15.AppendText("/")
            If keyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        ' '*' replaces the whole text with today's short date and is then swallowed. It gets this
        ' far only because it is listed in the allowed characters above.
        If keyAscii = 42 Then
            TextBox15.Text = (Now.ToShortDateString)
            Mensaje("Fecha de Hoy cargada como Desde...")
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter and slash shaping as TextBox15, for the Hasta date; Enter moves to the report
    ''' currency in TextBox13.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim parte As String = "/0123456789" & Chr(8) & Chr(13) & " *"
        If (InStr(parte, Chr(keyAscii), CompareMethod.Text) = 0) Then
            keyAscii = 0
        Else
            If keyAscii >= 48 And keyAscii <= 57 And Not TextBox16.Text.EndsWith("/") And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then _
                TextBox16.AppendText("/")

            If keyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If
        If keyAscii = 42 Then
            TextBox16.Text = (Now.ToShortDateString)
            Mensaje("Fecha de Hoy cargada como Hasta...")
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lets through letters (including accented vowels and ñ), digits and a few symbols. '*' is
    ''' zeroed before the lookup, so it is never typed even when the search is cancelled.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim parte As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If (InStr(parte, Chr(keyAscii), CompareMethod.Text) = 0) Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            If keyAscii = 42 Then
                keyAscii = 0
                ' On a choice, Tag gets the currency key that the report and the rate lookup read.
                ' The decimals and the rate are reloaded only when TextBox13_Validated runs as
                ' focus leaves the box.
                Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label9.Text = Campo_descripcion_tablas
                End If
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter only moves focus to Mostrar; a further Enter on the focused button clicks it.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys walk the same chain as Enter, in both directions: 1, 2, 3, 4, 7, 8, 11, 12,
    ''' 9, 10, 15, 16, 13, TxtMoneda1 and back to 1. Up here therefore wraps to the rate box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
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
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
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
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps to TextBox1, closing the loop that TextBox1_KeyDown starts.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
#End Region

#Region "Botones"
        ''' <summary>
        ''' Limpiar also reloads the default currency and today's rate, so a currency or rate typed
        ''' by the user is replaced.
        ''' </summary>
        Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
        ''' <summary>
        ''' Validaciones must pass first, because it rewrites the date text that ArmarCondicion then
        ''' copies into the SQL. ArmarCondicion must run before OrdenesCompra, because the report
        ''' reads the condiciones and orden fields it sets.
        ''' </summary>
        Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            OrdenesCompra()
        End If
    End Sub
    ''' <summary>
    ''' Shows the purchase orders of the ranges (condiciones, the state of ComboBox3 included) in the
    ''' report currency, with the order of ComboBox1.
    ''' </summary>
    Private Sub OrdenesCompra()
        ' A new viewer and report are created on every click and shown modelessly, so several
        ' report windows can be open at once. Ver and reporte refer only to the latest.
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaOrdenesCompra
        ' The currency key from TextBox13.Tag, its description, the rate text and canDecimales
        ' define the report currency. The date texts are passed as well as the date tests already
        ' inside condiciones.
        reporte.SetDataSource(informe.InfControlCargaOrdenesCompra(TextBox13.Tag, Label9.Text, TxtMoneda1.Text, canDecimales, TextBox15.Text, TextBox16.Text, condiciones, orden))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Rebuilds condiciones from scratch on each call, as a chain of ' AND ...' tests with no
    ''' leading WHERE. For each Desde/Hasta pair, both filled gives a closed range, one filled gives
    ''' a one-sided bound, and neither adds nothing. Example: TextBox1 empty and TextBox2 '5' adds "
    ''' AND S.NUMSUCURSAL &lt;='5'". Single quotes in user text are doubled so each value stays
    ''' inside its SQL literal.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL <='" + TextBox2.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND S.NUMSUCURSAL >='" + TextBox1.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND P.NUMPROVEEDOR >='" + TextBox3.Text.Trim.Replace("'", "''") + "' AND P.NUMPROVEEDOR <='" + TextBox4.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND P.NUMPROVEEDOR <='" + TextBox4.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND P.NUMPROVEEDOR >='" + TextBox3.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND TC.NUMTIPOCOMPRO >='" + TextBox7.Text.Trim.Replace("'", "''") + "' AND TC.NUMTIPOCOMPRO <='" + TextBox8.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND TC.NUMTIPOCOMPRO <='" + TextBox8.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND TC.NUMTIPOCOMPRO >='" + TextBox7.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox9.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND M.NUMMONEDA >='" + TextBox9.Text.Trim.Replace("'", "''") + "' AND M.NUMMONEDA <='" + TextBox10.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND M.NUMMONEDA <='" + TextBox10.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox9.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND M.NUMMONEDA >='" + TextBox9.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox11.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND OC.NUMORDENCOMPRA >='" + TextBox11.Text.Trim.Replace("'", "''") + "' AND OC.NUMORDENCOMPRA <='" + TextBox12.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND OC.NUMORDENCOMPRA <='" + TextBox12.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox11.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND OC.NUMORDENCOMPRA >='" + TextBox11.Text.Trim.Replace("'", "''") + "'"
            End If
            If TextBox15.Text.Trim.Length > 0 And TextBox16.Text.Trim.Length > 0 Then
                ' Dates go in as the text Validaciones left and are converted by the server with
                ' CAST, so which part is read as day and which as month follows the server's date
                ' settings.
                condiciones = condiciones + " AND OC.FECHAORDEN >=CAST('" + TextBox15.Text.Trim.Replace("'", "''") + "' AS DATETIME)" + " AND OC.FECHAORDEN <=CAST('" + TextBox16.Text.Trim.Replace("'", "''") + "' AS DATETIME)"
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length > 0 Then
                condiciones = condiciones + " AND OC.FECHAORDEN <=CAST('" + TextBox16.Text.Trim.Replace("'", "''") + "' AS DATETIME)"
            End If
            If TextBox15.Text.Trim.Length > 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones + " AND OC.FECHAORDEN >=CAST('" + TextBox15.Text.Trim.Replace("'", "''") + "' AS DATETIME)"
            End If
        End If
        If Me.ComboBox3.Text <> "TODOS" Then
            Dim estado As Long
            Select Case ComboBox3.Text
                Case Is = "PENDIENTE"
                    estado = 0
                    'autorizado
                Case Is = "AUTORIZADO"
                    estado = 2
                    'Rechazado
                Case Is = "RECHAZADO"
                    estado = 3
            End Select
            condiciones = condiciones + " AND OC.ESTADO = " + estado.ToString + " "
        End If
        ' Each sort value starts with a comma and ends with a space, and NINGUNO gives an empty
        ' string. Combo text matching no case leaves orden at its previous value.
        Select Case Me.ComboBox1.Text
            Case Is = "CODIGO"
                orden = ",CODIGOBARRAORDEN "
            Case Is = "COSTO"
                orden = ",COSTO "
            Case Is = "CANTIDAD"
                orden = ",CANTIDAD "
            Case Is = "DESCRIPCIÓN"
                orden = ",DESPRODUCTO "
            Case Is = "NINGUNO"
                orden = ""
        End Select

        ' Descending applies only when there is a sort column. Example: COSTO with CheckBox1
        ' ticked gives ',COSTO  DESC '.
        If Me.CheckBox1.Checked = True And orden <> "" Then
            orden = orden + " DESC "
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first problem found, after showing a message and focusing the box to
    ''' correct. A report currency and a rate are both required for True.
    ''' </summary>
    Public Function Validaciones() As Boolean
        ' When both values are numeric they are compared by value, otherwise as text. Example: '9'
        ' and '10' pass because 9 < 10. 'B' then 'a' fails because, under Option Compare Text, 'B'
        ' sorts after 'a'.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox3.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox3.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If TextBox3.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox8.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox9.Text) And IsNumeric(TextBox10.Text) Then
                If Val(TextBox9.Text) > Val(TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox10.Focus()
                    Return False
                End If
            Else
                If TextBox9.Text > TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox10.Focus()
                    Return False
                End If
            End If
        End If
        ' Each non-empty date is parsed with CDate and written back in the current culture's date
        ' format, so ArmarCondicion receives a normalized form. A date that does not parse stops
        ' the check.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch es As Exception
                    Mensaje("Fecha no valida...")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch es As Exception
                    Mensaje("Fecha no valida...")
                    TextBox16.Focus()
                    Return False
                Finally
                End Try
            End If

            ' The dates are compared as dates, not text, once both have parsed; equal dates pass.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        ' The currency is checked before the rate, so when both are empty only the currency
        ' message shows.
        If TextBox13.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox13.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Validaciones"


    ''' <summary>
    ''' On leaving a range box, descripcion_rango receives the box, its label, the number column,
    ''' the table, the description expression and the company code. Its return value goes to
    ''' Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
      Mensaje(sentFuncion.descripcion_rango(TextBox3, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
      Mensaje(sentFuncion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", CStr(EmpCodigo)))
    End Sub
    ''' <summary>
    ''' The label gets the order date in dd/mm/yyyy, and a result of "0" is reported as not found.
    ''' Emptying the box also clears the label.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            Label10.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10), FECHAORDEN,103)", "ORDENCOMPRA", "NUMORDENCOMPRA", TextBox11.Text.Trim, EmpCodigo, True)
            If Label10.Text = "0" Then
                Mensaje("Número de Factura no existe...")
            End If
        Else
            Label10.Text = ""
        End If
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            Label7.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAORDEN,103)", "ORDENCOMPRA", "NUMORDENCOMPRA", TextBox12.Text.Trim, EmpCodigo, True)
            If Label7.Text = "0" Then
                Mensaje("Número de Factura no existe...")
            End If
        Else
            Label7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Normalizes the Desde date as typed. When Hasta is set and earlier, focus goes back here, but
    ''' nothing is blocked; Validaciones checks the pair again on Mostrar.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch es As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' An empty Hasta is refilled with today, so this box always holds a date after validation.
    ''' IsDate guards the Desde text, which may not parse, so a bad Desde does not trigger this
    ''' box's "mal escrita" message.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If IsDate(TextBox15.Text) AndAlso CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch es As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try

        Else
            TextBox16.Text = (Now.ToShortDateString)
        End If
    End Sub
    ''' <summary>
    ''' Validar_Tabla returns the currency key for the typed number, or 0 when none is found; on 0
    ''' the default currency is restored. On a hit the description, decimals and rate are reloaded;
    ''' the last two read TextBox13.Tag, so the Tag must be set first. An empty box also restores
    ''' the default.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            TextBox13.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, CStr(EmpCodigo), True)
            If TextBox13.Tag = 0 Then
                Mensaje("Codigo de Moneda no existe...")
                MonedaPredeterminada()
            Else
                Label9.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo, True)
                DecimalMoneda()
                MonedaCotizacion()
            End If
        Else
            MonedaPredeterminada()
        End If
    End Sub
    ''' <summary>
    ''' Binds TextBox13's Text and Tag and Label9 to the current row of the DataSet table named
    ''' Table that Predeterminado returns. Bindings are cleared first, because binding the same
    ''' property twice throws. Any failure is swallowed, and Finally reports a missing default when
    ''' TextBox13 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox13.DataBindings.Clear()
            Label9.DataBindings.Clear()

            Label9.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox13.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Runs after the bindings so DecimalMoneda and MonedaCotizacion read the new Tag.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox13.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the rate of the report currency for the Hasta date in TextBox16. The binding fills
    ''' TxtMoneda1.Text from Cotizacion1Venta and is removed at once, leaving a plain value the user
    ''' may edit. CDec raises when that text is not a number, and the error is shown in a message
    ''' box. Finally reports a missing rate when the box is empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox13.Tag), TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim a As Decimal = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Two separate settings are made here. TxtMoneda1's decimal places follow DecimalPrincipal for
    ''' the company. canDecimales, which goes to the report, follows the DECIMALES column of the
    ''' currency whose key is in TextBox13.Tag.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox13.Tag, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Descending order needs a sort column, so CheckBox1 is disabled for NINGUNO. It keeps its
    ''' check mark while disabled, but ArmarCondicion ignores it as long as orden is empty.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim seleccion As String = ComboBox1.Text
        If seleccion.Trim = "NINGUNO" Then
            CheckBox1.Enabled = False
        Else
            CheckBox1.Enabled = True
        End If
        seleccion = Nothing
    End Sub
    ''' <summary>
    ''' These TextChanged handlers are empty; the date boxes are shaped in KeyPress and normalized
    ''' in Validated.
    ''' </summary>
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub
  Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

  End Sub
End Class
End Namespace
