' Collects the filter criteria for a statistical report by amount: from/to ranges for branch,
' date, currency and customer, plus a report currency and its exchange rate. Each range box can be
' typed into, or filled from a lookup dialog opened with *. The Mostrar button validates the
' entries, turns them into two SQL WHERE fragments and a date span stored in fields, and then
' calls EstadisticoVentasImporte. Every lookup reports its choice through the shared
' campo_clave_tablas field, and the report-currency box keeps the chosen currency code in its Tag
' for the rate lookup. The window state and the two gradient colors are read from an XML file
' beside the assembly on load and written back on close.
Imports System.Configuration.ConfigurationSettings
Imports System.Data.SqlClient
Imports System.Data
Imports system.Security.Cryptography
Imports System.IO
Imports System.ComponentModel
Imports System.Xml

Namespace stock
Partial Public Class RangoEstadisticoSucursalImporte
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' ArmarCondicion rebuilds both strings on every Mostrar. They carry the same branch, currency
    ''' and customer filters and differ only in the date column the date range applies to.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesdevolucion As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim canDecimales As Integer
    Dim costo As Long = 0
    ''' <summary>
    ''' Holds the key chosen in the last lookup dialog. buscar and buscar_tabla set it to 0 first
    ''' and overwrite it only when the dialog closes with OK, so a cancelled lookup leaves 0.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    ''' <summary>
    ''' These are prefixes that MesesAfectados completes with a year, or replaces with the typed
    ''' dates, to give the span the report covers.
    ''' </summary>
    Dim fechadesde As String = "01/01/"
    Dim fechahasta As String = "31/12/"
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Holds the color names last reported by the gradient pickers. The Closing handler writes
    ''' exactly these strings back to the settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Refresh repaints the gradient with the new colors. The names are kept as strings because the
    ''' settings file stores colors by name, and Configuraciones rebuilds them with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a top-left to bottom-right gradient between the two picker
    ''' colors instead of a flat background. The Using block disposes the brush after each paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Using Brush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Any exception from the fill is swallowed, so that paint pass simply leaves the
            ' background as it was.
            Try
                e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
            Catch
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so the form is repainted on every resize to
    ''' stretch it to the new size.
    ''' </summary>
    Private Sub RangoEstadisticoVentasImporte_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the per-user settings from the XML file in the assembly's folder. Each add element
    ''' under configuration/Usuario is matched by its key attribute. The window-state key maximizes
    ''' the form when its value is "1" and gives Normal for any other value, and the two color keys
    ''' set the pickers from color names.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ElEnsamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim RutaEnsamblado As String = ElEnsamblado.Location
        Dim CarpetaActual As String = RutaEnsamblado
        CarpetaActual = System.IO.Path.GetDirectoryName(RutaEnsamblado)
        Dim Archivo As New IO.FileInfo(CarpetaActual & "\ElriVo.xml")
        Dim X As XmlDocument
        X = New XmlDocument()
        X.Load(Archivo.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In X("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporte" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file and stores the current window state ("1"
    ''' when maximized, "0" otherwise) and the Color1/Color2 names in the matching add elements.
    ''' Only add elements that already exist are updated; a key missing from the file is not
    ''' created.
    ''' </summary>
    Private Sub RangoEstadisticoVentasImporte_Closing(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim ElEnsamblado As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim RutaEnsamblado As String = ElEnsamblado.Location
        Dim CarpetaActual As String = RutaEnsamblado
        CarpetaActual = System.IO.Path.GetDirectoryName(RutaEnsamblado)
        Dim Archivo As New IO.FileInfo(CarpetaActual & "\ElriVo.xml")
        Dim X As XmlDocument
        X = New XmlDocument()
        X.Load(Archivo.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In X("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporte" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoVentasImporteColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The document is saved once, after the loop, so all three keys are written together.
        X.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl, since there is no recursion, so controls
    ''' nested inside a group box keep their own font and color. It also attaches Salir to every
    ''' child's KeyPress so Escape closes the form from any of them. Controls are matched by exact
    ''' type name, so a subclass with a different name is not restyled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim CFuncion As New Funcion.Funcion
        ' Each size is the shared Principal setting plus a quarter point; for example, a TAMANO1
        ' of 8 gives an 8.25-point font.
        Dim tam1 As Single = CSng(Principal.TAMANO1 + 0.25)
        Dim tam2 As Single = CSng(Principal.TAMANO2 + 0.25)
        Dim tam3 As Single = CSng(Principal.TAMANO3 + 0.25)
        Dim tam4 As Single = CSng(Principal.TAMANO4 + 0.25)
        For Each c1 As Control In elControl.Controls
            AddHandler c1.KeyPress, AddressOf Salir
            If c1.GetType().Name = "TextBox" Or c1.GetType().Name = "RadioButton" Or c1.GetType().Name = "TxtConta" Or c1.GetType().Name = "ComboBox" Then
                c1.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Colors are rebuilt from the stored Principal values through ColorRed, ColorGreen
                ' and ColorBlue. Input boxes use CONCOLOR1, labels and group boxes CONCOLOR2,
                ' check boxes CONCOLOR4 and buttons CONCOLOR3.
                c1.ForeColor = System.Drawing.Color.FromArgb(CFuncion.ColorRed(Principal.CONCOLOR1), CFuncion.ColorGreen(Principal.CONCOLOR1), CFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If c1.GetType().Name = "Label" Or c1.GetType().Name = "GroupBox" Then
                c1.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c1.ForeColor = System.Drawing.Color.FromArgb(CFuncion.ColorRed(Principal.CONCOLOR2), CFuncion.ColorGreen(Principal.CONCOLOR2), CFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If c1.GetType().Name = "CheckBox" Then
                c1.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c1.ForeColor = System.Drawing.Color.FromArgb(CFuncion.ColorRed(Principal.CONCOLOR4), CFuncion.ColorGreen(Principal.CONCOLOR4), CFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If c1.GetType().Name = "Button" Then
                c1.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c1.ForeColor = System.Drawing.Color.FromArgb(CFuncion.ColorRed(Principal.CONCOLOR3), CFuncion.ColorGreen(Principal.CONCOLOR3), CFuncion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Key code 27 is Escape; every other key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim acto As Short = Asc(e.KeyChar)
        If acto = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The sentFuncion helpers return the text "0" when they have nothing to report, so "0" means
    ''' no message here. Any other text is shown in the WinPopup1 popup with auto-show and auto-hide
    ''' turned on.
    ''' </summary>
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
    ''' <summary>
    ''' Resets every criterion to its default, then reloads the default report currency and its
    ''' rate.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = Now.ToShortDateString
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label33.Text = ""
        Label32.Text = ""
        Label28.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        ' The 'to date' default is 31/12 of the current year. It must be set before
        ' MonedaPredeterminada runs, because MonedaCotizacion fetches the rate for the date in
        ' TextBox16.
        TextBox16.Text = "31/12/" & Now.Year.ToString
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        ' The lookup key is cleared before the currency is reloaded, so no earlier dialog result
        ' carries over.
        campo_clave_tablas = 0
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips in code. The &amp; in the button texts makes Alt+M and Alt+L
    ''' their access keys.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label8.Text = "Desde Fecha Mov."
        Label39.Text = "Hasta Fecha Mov."
        Label31.Text = "Desde Moneda"
        Label16.Text = "Hasta Moneda"
        Label29.Text = "Moneda Informe"
        Label30.Text = "Cotizacion"
        Label9.Text = "Desde Cliente"
        Label3.Text = "Hasta Cliente"
        CheckBox3.Text = "TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    Private Sub RangoEstadisticoVentasImporte_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        texto()
        Limpiar()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Opens the lookup dialog, titled with the table name and filled from the reader
    ''' Funcion.Buscar returns for the given code, number and description columns of the current
    ''' company; ordenbusqueda is passed through unchanged. The result comes back only through
    ''' campo_clave_tablas, which stays 0 unless the user confirms with OK, in which case it holds
    ''' the chosen record's CodBuscar.
    ''' </summary>
    Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim b As New Buscar
        Dim cfuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        b.Text = nombre_tabla
        Dim dr As SqlDataReader
        dr = cfuncion.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, Principal.EmpCodigo, ordenbusqueda)
        b.Cargar_Datos(dr)
        b.ShowDialog()
        If b.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = b.ResultadoBusqueda()
            campo_clave_tablas = result.CodBuscar
        End If
        ' The dialog is disposed explicitly because a form shown with ShowDialog is not disposed
        ' when it closes.
        b.Dispose()
    End Sub
    ''' <summary>
    ''' Follows the same flow as buscar, but goes through Buscar_Tabla so an extra where filter can
    ''' narrow the rows offered; the callers here pass an empty filter.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal where As String = "", Optional ByVal ordenbusqueda As Long = 0)
        Dim b As New Buscar
        Dim cfuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        b.Text = nombre_tabla
        Dim dr As SqlDataReader
        dr = cfuncion.Buscar_Tabla(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, where, Principal.EmpCodigo, ordenbusqueda)
        b.Cargar_Datos(dr)
        b.ShowDialog()
        If b.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = b.ResultadoBusqueda()
            campo_clave_tablas = result.CodBuscar
        End If
        b.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to the 'to branch' box, and * (42) opens the branch lookup and fills this
    ''' box and Label6 from the chosen key. Key code 0 is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)

        If tecla2 = 13 Then
            TextBox2.Focus()
        End If
        If tecla2 = 42 Then
            Dim ds As New DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Existing bindings are cleared first because adding a second Text binding to the same
            ' control throws. The text is then bound to the NUMCODIGO column of the data set
            ' DsRecorrerTabla builds for the chosen key.
            TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            ' Descripcion_Tabla returns "0" when it finds no description, for example after a
            ' cancelled lookup where the key is 0, and that is shown as a blank label.
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            ' Setting Handled keeps the * itself out of the text box.
            e.Handled = True
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the 'from branch' handler for the 'to branch' box, with Enter moving on to the
    ''' 'from date'.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)

        If tecla2 = 13 Then
            TextBox15.Focus()
        End If
        If tecla2 = 42 Then
            Dim ds As New DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
            If Label7.Text = "0" Then
                Label7.Text = ""
            End If
            e.Handled = True
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Masks date entry: only digits, /, *, Backspace, Enter and space get through, and anything
    ''' else is turned into 0 and swallowed at the end.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)
        Dim valores As Object = "/0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(valores, Chr(tecla2)) = 0 Then
            tecla2 = 0
        Else
            If tecla2 >= 48 And tecla2 <= 57 Then
                ' Inserts the separators automatically. The slash is appended before the typed
                ' digit lands, so typing 1, 2, 3, 4 gives 12/34: at length 2 the third keystroke
                ' first adds the /.
                If TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5 Then
                    TextBox15.AppendText("/")
                End If
            End If
            If tecla2 = 13 Then
                TextBox16.Focus()
            End If
            ' * fills in today's short date, and the * itself is swallowed.
            If tecla2 = 42 Then
                TextBox15.Text = Now.ToShortDateString
                tecla2 = 0
            End If
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the same masking and automatic slashes as the 'from date'; Enter moves to the 'from
    ''' currency' box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)
        Dim valores As Object = "/0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(valores, Chr(tecla2)) = 0 Then
            tecla2 = 0
        Else
            If tecla2 >= 48 And tecla2 <= 57 Then
                If TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5 Then
                    TextBox16.AppendText("/")
                End If
            End If
            If tecla2 = 13 Then
                TextBox18.Focus()
            End If
            If tecla2 = 42 Then
                TextBox16.Text = Now.ToShortDateString
                tecla2 = 0
            End If
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' In the currency range boxes, * opens the currency lookup with ordenbusqueda 2 and binds the
    ''' chosen currency number, the same way the branch boxes do.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)
        If tecla2 = 13 Then
            TextBox19.Focus()
        End If
        If tecla2 = 42 Then
            Dim ds As New DataSet
            buscar("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 2)
            TextBox18.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the 'to currency' counterpart; Enter moves on to the report-currency box.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)
        If tecla2 = 13 Then
            TextBox17.Focus()
        End If
        If tecla2 = 42 Then
            Dim ds As New DataSet
            buscar("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 2)
            TextBox19.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
            If Label32.Text = "0" Then
                Label32.Text = ""
            End If
            e.Handled = True
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Accepts only a whitelist: letters including accented vowels and ñ, digits, a few symbols,
    ''' Backspace, Enter, space and *. Any other key is mapped to 0 and swallowed.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)
        Dim valores As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & CType("0123456789", Object) & Chr(8) & Chr(13) & " " & "*"
        If InStr(valores, Chr(tecla2)) = 0 Then
            tecla2 = 0
        End If
        If tecla2 = 13 Then
            TxtMoneda1.Focus()
        End If
        ' Unlike the range boxes, this lookup (ordenbusqueda 1) writes plain values instead of
        ' binding. The chosen CODMONEDA goes into Tag, which MonedaCotizacion later uses as the
        ' currency; the number goes into Text and the description into Label28. A cancelled lookup
        ' leaves 0 and changes nothing.
        If tecla2 = 42 Then 'buscar
            tecla2 = 0
            campo_clave_tablas = 0
            buscar("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
            If campo_clave_tablas = 0 Then
            Else
                TextBox17.Tag = campo_clave_tablas
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
                Label28.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, Principal.EmpCodigo)
            End If
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only Enter is acted on, moving to the 'from customer' box; every other key reaches the
    ''' currency control unchanged.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)
        If tecla2 = 13 Then
            TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk a fixed order: from branch, to branch, from date, to date, from
    ''' currency, to currency, report currency, rate, from customer, to customer, then back to from
    ''' branch. Up from this box goes to the rate box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case Windows.Forms.Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox15.Focus()
            Case Windows.Forms.Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox16.Focus()
            Case Windows.Forms.Keys.Down
                TextBox19.Focus()
        End Select

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox18.Focus()
            Case Windows.Forms.Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox19.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox17.Focus()
            Case Windows.Forms.Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing runs unless Validaciones passes. ArmarCondicion and MesesAfectados leave their
    ''' results in fields, so they run before EstadisticoVentasImporte is called.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            MesesAfectados()
            EstadisticoVentasImporte()
        End If
    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesdevolucion = ""
        If CheckBox3.Checked = False Then
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox2, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "M.NUMMONEDA", TextBox18, TextBox19, 10, 0)
            condicionesdevolucion = condiciones

            ' There are three date cases: both bounds give BETWEEN, only 'to' gives <=, and only
            ' 'from' gives >=; with neither date, no clause is added. The same bounds apply to
            ' FECHAVENTA in one string and FECHAdevolucion in the other, cast in SQL from the text
            ' Validaciones normalized.
            If TextBox15.TextLength > 0 And TextBox16.TextLength > 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA BETWEEN CAST('" & TextBox15.Text.Trim & "'  AS DATETIME) AND  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
                condicionesdevolucion = condicionesdevolucion & "  AND V.FECHAdevolucion BETWEEN CAST('" & TextBox15.Text.Trim & "'  AS DATETIME) AND  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
            End If
            If TextBox15.TextLength = 0 And TextBox16.TextLength > 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA <=  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
                condicionesdevolucion = condicionesdevolucion & "  AND V.FECHAdevolucion <=  CAST('" & TextBox16.Text.Trim & "' AS DATETIME )"
            End If
            If TextBox15.TextLength > 0 And TextBox16.TextLength = 0 Then
                condiciones = condiciones & "  AND V.FECHAVENTA >=  CAST('" & TextBox15.Text.Trim & "' AS DATETIME )"
                condicionesdevolucion = condicionesdevolucion & "  AND V.FECHAdevolucion >=  CAST('" & TextBox15.Text.Trim & "' AS DATETIME )"
            End If

            ' Single quotes are doubled so that a quote typed in a customer number stays inside
            ' the SQL string literal. For example, a 'from' of 100 with an empty 'to' adds AND
            ' CL.NUMCLIENTE >= '100' to both strings.
            Dim clienteDesde As String = TextBox6.Text.Trim.Replace("'", "''")
            Dim clienteHasta As String = TextBox5.Text.Trim.Replace("'", "''")
            If TextBox6.TextLength > 0 And TextBox5.TextLength > 0 Then
                condiciones = condiciones & "  AND CL.NUMCLIENTE BETWEEN '" & clienteDesde & "'  AND  '" & clienteHasta & "' "
                condicionesdevolucion = condicionesdevolucion & "  AND CL.NUMCLIENTE BETWEEN '" & clienteDesde & "'  AND  '" & clienteHasta & "' "
            End If
            If TextBox6.TextLength = 0 And TextBox5.TextLength > 0 Then
                condiciones = condiciones & "  AND CL.NUMCLIENTE <=  '" & clienteHasta & "' "
                condicionesdevolucion = condicionesdevolucion & "  AND CL.NUMCLIENTE <=  '" & clienteHasta & "' "
            End If
            If TextBox6.TextLength > 0 And TextBox5.TextLength = 0 Then
                condiciones = condiciones & "  AND CL.NUMCLIENTE >=  '" & clienteDesde & "' "
                condicionesdevolucion = condicionesdevolucion & "  AND CL.NUMCLIENTE >=  '" & clienteDesde & "' "
            End If

        End If


    End Sub
    ''' <summary>
    ''' Sets the report span. With no dates it runs from 01/01 to 31/12 of the current year; with
    ''' only a 'from' date it runs to 31/12 of that date's year; with only a 'to' date it starts on
    ''' 01/01 of that date's year; with both, it uses the two dates as entered. The year comes from
    ''' Cadenas.Derecha(…, 4) applied to the date text.
    ''' </summary>
    Public Sub MesesAfectados()
        If TextBox15.Text.Trim = "" And TextBox16.Text.Trim = "" Then
            fechadesde = "01/01/" & Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
            fechahasta = "31/12/" & Funcion.Cadenas.Derecha(Date.Now.ToShortDateString, 4)
        Else
            If TextBox16.Text.Trim = "" Then
                fechadesde = TextBox15.Text
                fechahasta = "31/12/" & Funcion.Cadenas.Derecha(TextBox15.Text, 4)
            Else
                If TextBox15.Text.Trim = "" Then
                    fechadesde = "01/01/" & Funcion.Cadenas.Derecha(TextBox16.Text, 4)
                    fechahasta = TextBox16.Text
                Else
                    fechadesde = TextBox15.Text
                    fechahasta = TextBox16.Text
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and moving focus to the
    ''' offending box, and True only when every check passes. The checks run in order: branch range,
    ''' currency range, report currency present, non-zero rate, then the dates.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Numeric pairs are compared by value and other pairs as strings. For example, 9 to 10
            ' passes here because Val gives 9 < 10, whereas as text "9" sorts after "10".
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val((TextBox2.Text)) Then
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

        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox18.Text) And IsNumeric(TextBox19.Text) Then
                If Val(TextBox18.Text) > Val((TextBox19.Text)) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox19.Focus()
                    Return False
                End If
            Else
                If TextBox18.Text > TextBox19.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox19.Focus()
                    Return False
                End If
            End If
        End If
        ' The report currency must be filled in, and the rate must have a non-zero Val; an empty
        ' rate also gives 0 and is rejected.
        If TextBox17.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox17.Focus()
            Return False
        ElseIf Val(TxtMoneda1.Text) = 0 Or TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False

        Else
            ' Each typed date is parsed with CDate and written back in normalized form, so
            ' ArmarCondicion and MesesAfectados see consistent text. An unparsable date is cleared
            ' and fails the check, and a 'to' date earlier than the 'from' date is rejected too.
            If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
                If TextBox15.Text.Trim <> "" Then
                    Try
                        TextBox15.Text = CDate(TextBox15.Text)
                    Catch ex As Exception
                        Mensaje("La Fecha Desde esta mal escrita")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                        Return False
                    Finally
                    End Try
                End If
                If TextBox16.Text.Trim <> "" Then
                    Try
                        TextBox16.Text = CDate(TextBox16.Text)
                    Catch ex As Exception
                        Mensaje("La Fecha Hasta esta mal escrita")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                        Return False
                    End Try
                End If
                If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser Menor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                        Return False

                    End If
                End If
            End If
            Return True

        End If
    End Function

    ''' <summary>
    ''' When the box is left, descripcion_rango fills Label6 with the branch description and
    ''' validacion_rango_informe checks the from/to pair. Each returns "0" when it has nothing to
    ''' say, which Mensaje ignores.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)
        mensaje_emergente = sentFuncion.validacion_rango_informe(TextBox1, TextBox2)
        Mensaje(mensaje_emergente)
    End Sub

    ''' <summary>
    ''' Runs the same two checks for the 'to branch' box, so the pair is rechecked whichever side
    ''' changes.
    ''' </summary>
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)
        mensaje_emergente = sentFuncion.validacion_rango_informe(TextBox1, TextBox2)
        Mensaje(mensaje_emergente)
    End Sub

    ''' <summary>
    ''' Normalizes the 'from date' through CDate when the box is left. An unparsable date, or one
    ''' later than the current 'to date', clears the box and returns focus to it.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Text = ""
                TextBox15.Focus()
            Finally
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Works like the 'from date' check but also requires both dates to fall in the same year,
    ''' compared through Cadenas.Derecha(…, 4) on each text. Validaciones does not repeat this
    ''' same-year rule, so it applies only when this box is left.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    ElseIf Funcion.Cadenas.Derecha(TextBox15.Text, 4) <> Funcion.Cadenas.Derecha(TextBox16.Text, 4) Then
                        Mensaje("La Fecha Hasta debe estar dentro del mismo año")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Text = ""
                TextBox16.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' validacion_codigo_tabla_dependiente checks the typed currency and fills Label28; it is also
    ''' given cmdMostrar. A non-empty currency refreshes the decimal settings and the rate, while a
    ''' cleared box falls back to the default currency.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox17, Label28, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)

        If TextBox17.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If


    End Sub
    ''' <summary>
    ''' Fills Label33 for the 'from currency' and rechecks the currency range.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.descripcion_rango(TextBox18, Label33, "NUMMONEDA", "MONEDA", "DESMONEDA", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)

        mensaje_emergente = sentFuncion.validacion_rango_informe(TextBox18, TextBox19)
        Mensaje(mensaje_emergente)
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.descripcion_rango(TextBox19, Label32, "NUMMONEDA", "MONEDA", "DESMONEDA", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)

        mensaje_emergente = sentFuncion.validacion_rango_informe(TextBox18, TextBox19)
        Mensaje(mensaje_emergente)
    End Sub

    ''' <summary>
    ''' Loads the default currency from Predeterminado, passing PRIORIDAD along. It binds
    ''' TextBox17's Text to the currency number, its Tag to CODMONEDA and Label28 to the
    ''' description, clearing the bindings first so repeated calls from Limpiar add no duplicates.
    ''' Decimals and rate are refreshed only after binding, so they read the new currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim Ds As New DataSet
            Ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox17.DataBindings.Clear()
            Label28.DataBindings.Clear()

            Label28.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.DESMONEDA"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", Ds, "Table.NUMMONEDA"))
            TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Ds, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch

        Finally
            ' Any failure above is swallowed. The Finally block warns whenever no currency ended
            ' up in the box, which also covers an empty result.
            If TextBox17.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the selling rate for the currency code in TextBox17.Tag on the date in TextBox16.
    ''' The Text binding is added only to copy Cotizacion1Venta into the control and is removed at
    ''' once, so the rate stays an ordinary editable value; that text is then passed to
    ''' TxtMoneda1.TextoSQL.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox17.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' Errors are shown in a message box. The Finally block still runs and, when the rate
            ' left in the box is zero, warns and focuses the box for manual entry.
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If CDbl(TxtMoneda1.Text) = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
                TxtMoneda1.Focus()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps two separate decimal settings. The rate box gets 0 decimals unless DecimalPrincipal
    ''' returns True for the company. canDecimales is 0 when the report currency's DECIMALES column,
    ''' looked up by the number in TextBox17, reads "0"; otherwise it is CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, Principal.EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' In the 'from customer' box, Label15 gets the customer's name, built in SQL as surname, comma
    ''' and first name; then the from/to customer pair is rechecked.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.descripcion_rango(TextBox6, Label15, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)
        mensaje_emergente = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
        Mensaje(mensaje_emergente)
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Fills Label14 for the 'to customer' and rechecks the same customer pair from this side.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim mensaje_emergente As String
        mensaje_emergente = sentFuncion.descripcion_rango(TextBox5, Label14, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", Principal.EmpCodigo)
        Mensaje(mensaje_emergente)
        mensaje_emergente = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
        Mensaje(mensaje_emergente)
    End Sub


    ''' <summary>
    ''' Continues the arrow order: Up goes to the rate box and Down to the 'to customer' box.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox5.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Down from this last box wraps to the 'from branch' box, closing the loop.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox6.Focus()
            Case Windows.Forms.Keys.Down
                TextBox1.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda1_TextChanged(sender As Object, e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the customer lookup through buscar_tabla with an empty filter. The box is bound to the
    ''' customer number, and Label15 gets the name, left blank when the lookup yields "0".
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)

        If tecla2 = 13 Then
            TextBox5.Focus()
        End If
        If tecla2 = 42 Then
            Dim ds As New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "", 2)
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label15.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
            If Label15.Text = "0" Then
                Label15.Text = ""
            End If
            e.Handled = True
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the same lookup for the 'to customer' box; Enter here jumps to the Mostrar button,
    ''' since this is the last field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla2 As Short
        tecla2 = Asc(e.KeyChar)

        If tecla2 = 13 Then
            cmdMostrar.Focus()
        End If
        If tecla2 = 42 Then
            Dim ds As New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "", 2)
            TextBox5.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
            If Label14.Text = "0" Then
                Label14.Text = ""
            End If
            e.Handled = True
        End If
        If tecla2 = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
