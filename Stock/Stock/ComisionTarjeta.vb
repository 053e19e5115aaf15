' A Windows form that collects a branch range and a date range, checks them, and builds SQL filter
' text for a card commission report. On load it styles the form's direct child controls, resets
' the inputs, sets captions, and restores window state and gradient colors from an XML settings
' file next to the executing assembly. On close it writes those same keys back. Enter and the
' arrow keys move between the two branch boxes and the two date fields, and '*' in a branch box
' opens a lookup dialog that fills the branch number and its description. Clicking Mostrar runs
' Validaciones, then ArmarCondicion1 rebuilds the shared Condiciones string, then
' infComisionTarjeta runs.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class ComisionTarjeta
    Inherits System.Windows.Forms.Form

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper instance used for the branch lookups, the description lookups and the range
    ''' messages.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' The filter fragments built by ArmarCondicion and ArmarCondicion1 each begin with "AND " and
    ''' end with a space, so several fragments can be joined directly one after another.
    ''' </summary>
    Private condicionesCobranza As String
    Private condicionesPendiente As String
    Private condicionesContado As String
    ''' <summary>
    ''' ArmarCondicion1 writes both the branch filter and the payment-date filter here;
    ''' ArmarCondicion puts only the two-sided branch range here.
    ''' </summary>
    Private Condiciones As String
    ''' <summary>
    ''' Color names of the two gradient pickers, refreshed on every ColorChanged and written to the
    ''' settings file by _Closing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private canDecimales As Integer
    Private TInforme As Int32

    ''' <summary>
    ''' Refresh repaints the background with the new gradient, then the current color names are kept
    ''' so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker color to the
    ''' bottom-right one. An empty client rectangle, as when the window is minimized, makes the
    ''' brush constructor throw; the empty Catch then skips painting, and Finally still disposes any
    ''' brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgbr As Brush = Nothing
        Try
            lgbr = New Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, _
              TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgbr, ClientRectangle)
        Catch
        Finally
            If lgbr IsNot Nothing Then lgbr.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the full form after a resize so the gradient is recomputed for the new client size
    ''' instead of only the newly exposed strip being drawn.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads the XML settings file beside the executing assembly and walks the add entries under
    ''' configuration/Usuario. A key equal to the form's Name sets the window state, and the keys
    ''' Name+"Color1" and Name+"Color2" set the gradient pickers. doc.Load throws if the file is not
    ''' there.
    ''' </summary>
    Public Sub Configuraciones()
        Dim codigoact As Reflection.Assembly
        codigoact = Reflection.Assembly.GetExecutingAssembly
        Dim rutacompleta As String
        rutacompleta = codigoact.Location
        Dim rutaconfiguracion As String
        rutaconfiguracion = rutacompleta
        rutaconfiguracion = System.IO.Path.GetDirectoryName(rutacompleta)

        ' The path is joined with a backslash, so it assumes a Windows directory layout.
        Dim objArchivoinfo As New System.IO.FileInfo(rutaconfiguracion + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument

        doc.Load(objArchivoinfo.FullName)
        Dim objnode As Xml.XmlNode

        ' Iterating an XmlElement yields all of its child nodes, including comments and text,
        ' which is why only nodes named "add" are examined.
        For Each objnode In doc("configuration")("Usuario")
            If objnode.Name = "add" Then
                ' GetNamedItem returns Nothing when the attribute is absent, so every add entry
                ' here needs both key and value attributes.
                If objnode.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only the exact value "1" maximizes; for example, "0" or "true" both leave
                    ' the form Normal.
                    If objnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If objnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    ' Color.FromName resolves a color name such as "Red" into the picker color.
                    Me.TopLeftColor.Color = Color.FromName(objnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(objnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same file, overwrites the values of this form's
    ''' three keys, and saves. Keys that are not already present are not added, so settings persist
    ''' only for forms whose entries already exist in the file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim codigoact As Reflection.Assembly
        codigoact = Reflection.Assembly.GetExecutingAssembly
        Dim rutacompleta As String
        rutacompleta = codigoact.Location
        Dim rutaconfiguracion As String
        rutaconfiguracion = rutacompleta
        rutaconfiguracion = System.IO.Path.GetDirectoryName(rutacompleta)

        Dim objArchivoinfo As New System.IO.FileInfo(rutaconfiguracion + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument

        doc.Load(objArchivoinfo.FullName)
        Dim objnode As Xml.XmlNode

        For Each objnode In doc("configuration")("Usuario")
            If objnode.Name = "add" Then
                If objnode.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Only Maximized is saved as "1"; Normal and Minimized are both saved as "0",
                    ' so a form closed while minimized reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        objnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If objnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    objnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If objnode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    objnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole file, including the other forms' entries, which were loaded
        ' and are written back unchanged.
        doc.Save(objArchivoinfo.FullName)
    End Sub
    ''' <summary>
    ''' Hooks the ESC handler on the given control and on its direct children, and restyles those
    ''' children by runtime type name. It does not recurse, so controls nested inside a GroupBox or
    ''' panel are neither hooked nor styled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funciones As New Funcion.Funcion
        Dim tamano As Single
        Dim tamano2 As Single
        Dim tamano3 As Single
        Dim tamano4 As Single
        ' Each font size is the corresponding shared base size plus a quarter point; for example,
        ' a base of 8 gives 8.25.
        tamano = TAMANO1 + 0.25
        tamano2 = TAMANO2 + 0.25
        tamano3 = TAMANO3 + 0.25
        tamano4 = TAMANO4 + 0.25

        'para que al darle ESC me cierre el Formulario
        AddHandler elControl.KeyPress, AddressOf Salir

        Dim cadena As control
        For Each cadena In elControl.Controls
            AddHandler cadena.KeyPress, AddressOf Salir
            ' The match is an exact, case-sensitive comparison of the runtime type name, so a
            ' derived control class with a different name gets no styling.
            If cadena.GetType.Name = "TextBox" Or cadena.GetType.Name = "RadioButton" Or cadena.GetType.Name = "TxtConta" Or cadena.GetType.Name = "ComboBox" Then
                cadena.Font = New Font("Microsoft Sans Serif", tamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' Builds an opaque color from the red, green and blue parts that the helper
                ' extracts from the shared color value.
                cadena.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR1), funciones.ColorGreen(CONCOLOR1), funciones.ColorBlue(CONCOLOR1))
            End If
            If cadena.GetType.Name = "Label" Or cadena.GetType.Name = "GroupBox" Then
                cadena.Font = New Font("Microsoft Sans Serif", tamano2, FontStyle.Regular, GraphicsUnit.Point, 0)
                cadena.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR2), funciones.ColorGreen(CONCOLOR2), funciones.ColorBlue(CONCOLOR2))
            End If
            If cadena.GetType.Name = "CheckBox" Then
                cadena.Font = New Font("Microsoft Sans Serif", tamano, FontStyle.Regular, GraphicsUnit.Point, 0)
                cadena.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR4), funciones.ColorGreen(CONCOLOR4), funciones.ColorBlue(CONCOLOR4))
            End If
            If cadena.GetType.Name = "Button" Then
                cadena.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, 0)
                cadena.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
            If cadena.GetType.Name = "TxtMoneda" Then
                cadena.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, 0)
                cadena.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
            If cadena.GetType.Name = "Combobox" Then
                cadena.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, 0)
                cadena.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Character 27 is Escape; because this handler is attached to the form and its children,
    ''' Escape closes the form from any of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The string "0" means there is nothing to show, so callers can pass helper results straight
    ''' in. Any other text shows the popup automatically, and it fades and hides on its own.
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
    ''' Resets both branch boxes and their description labels, sets both date fields to today's
    ''' short date after clearing them, selects RadioButton2 and returns focus to the first branch
    ''' box.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label18.Text = ""
        Me.Label30.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        RadioButton2.Checked = True
        TInforme = 0
        Me.TextBox1.Focus()
    End Sub
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Styling and event hooks come first, then the inputs are reset and the captions set;
    ''' Configuraciones runs last so window state and colors from the file override the designer
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Passes the table and column names to the modal BuscarCodigo dialog through shared variables.
    ''' Campo_clave_tablas is reset to 0 first, so if the dialog is cancelled the key stays 0; on OK
    ''' it takes CodBuscar from the dialog's result.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Int64 = 0)
        Dim formhijo As BuscarCodigo
        formhijo = New BuscarCodigo()
        Dim funciones As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla

        formhijo.Text = nombre_tabla
        formhijo.ShowDialog()

        If formhijo.DialogResult = DialogResult.OK Then
            Dim res As parametros
            res = formhijo.ResultadoBusqueda
            Campo_clave_tablas = res.CodBuscar
        End If
        formhijo.Dispose()
    End Sub
    ''' <summary>
    ''' Enter (13) moves to the second branch box. '*' (42) opens the branch lookup, binds this
    ''' box's Text to the NUMCODIGO column returned for the chosen key, and shows the branch
    ''' description in Label18. Setting e.Handled keeps the '*' out of the text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dts As DataSet
            dts = New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' The old binding must be removed first, because adding a second binding to the same
            ' Text property throws.
            Me.TextBox1.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Dim eee As New System.Windows.Forms.Binding("Text", dts, "Table.NUMCODIGO")
            Me.TextBox1.DataBindings.Add(eee)
            Me.Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' A description of "0" is taken as no match and shown as a blank label.
            If Me.Label18.Text = "0" Then
                Me.Label18.Text = ""
            End If
            e.Handled = True
        End If
        ' A NUL character is swallowed rather than passed to the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup flow as the first branch box, but Enter moves on to the first date, and the
    ''' description goes to Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dts As DataSet
            dts = New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            Me.TextBox2.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Dim eee As New System.Windows.Forms.Binding("Text", dts, "Table.NUMCODIGO")
            Me.TextBox2.DataBindings.Add(eee)
            Me.Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Me.Label30.Text = "0" Then
                Me.Label30.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the second date; '*' shows the date control's own message through the popup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the Mostrar button, which closes the tab order; '*' shows this date control's
    ''' message.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Up and Down cycle focus through TextBox1, TextBox2, Fecha1 and Fecha2 and wrap at both ends;
    ''' here Up goes from the first box to the last date.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' After the box loses focus, it and its description label are passed to descripcion_rango, and
    ''' whatever message comes back is shown unless it is "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    ''' <summary>
    ''' The report runs only when validation passes and only after Condiciones has been rebuilt from
    ''' the current inputs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion1()
            infComisionTarjeta()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so that a value stays inside its quoted SQL literal; for example,
    ''' O'Neil becomes O''Neil. Nothing is returned as Nothing.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        If valor Is Nothing Then
            Return valor
        End If
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Splits the filters across three strings: a one-sided branch bound goes to all three, while a
    ''' two-sided range goes only to Condiciones. Dates filter C.FECHACOBRO in condicionesCobranza
    ''' and V.FECHAVENTA in condicionesContado; condicionesPendiente never gets a date filter.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        'para el rango de sucursal
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & _
            "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "
        End If
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
            condicionesCobranza = condicionesCobranza & _
            "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' "

            condicionesPendiente = condicionesPendiente & _
            "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' "

            condicionesContado = condicionesContado & _
            "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' "
        End If
        If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza & _
            "AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "

            condicionesPendiente = condicionesPendiente & _
            "AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "

            condicionesContado = condicionesContado & _
            "AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "
        End If
        'para el rango de fechas
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both ends, and the date strings are converted to DATETIME by the
            ' database server using its own date-format settings.
            condicionesCobranza = condicionesCobranza & _
            "AND C.FECHACOBRO BETWEEN CAST('" & EscaparSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & EscaparSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "

            condicionesContado = condicionesContado & _
            "AND V.FECHAVENTA BETWEEN CAST('" & EscaparSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & EscaparSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicionesCobranza = condicionesCobranza & _
            "AND C.FECHACOBRO >= CAST('" & EscaparSql(Me.Fecha1.FechaCadena) & "'AS DATETIME) "

            condicionesContado = condicionesContado & _
            "AND V.FECHAVENTA >= CAST('" & EscaparSql(Me.Fecha1.FechaCadena) & "'AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicionesCobranza = condicionesCobranza & _
            "AND C.FECHACOBRO <= CAST('" & EscaparSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "

            condicionesContado = condicionesContado & _
            "AND V.FECHAVENTA <= CAST('" & EscaparSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Puts every filter into Condiciones, on branch number and PT.FECHAPAGO. For example, branches
    ''' "3" to "7" with both dates empty give "AND S.NUMSUCURSAL &gt;= '3' AND S.NUMSUCURSAL &lt;=
    ''' '7' ", and all inputs empty give an empty string.
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        'para el rango de sucursal
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & _
            "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "
        End If
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
            Condiciones = Condiciones & _
            "AND S.NUMSUCURSAL >= '" & EscaparSql(Me.TextBox1.Text.Trim) & "' "

        End If
        If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & _
            "AND S.NUMSUCURSAL <= '" & EscaparSql(Me.TextBox2.Text.Trim) & "' "

        End If
        'para el rango de fechas
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' With both dates set, the payment date must fall inside the range, both ends
            ' included.
            Condiciones = Condiciones & _
            "AND PT.FECHAPAGO BETWEEN CAST('" & EscaparSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & EscaparSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "

        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            Condiciones = Condiciones & _
            "AND PT.FECHAPAGO >= CAST('" & EscaparSql(Me.Fecha1.FechaCadena) & "'AS DATETIME) "

        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones & _
            "AND PT.FECHAPAGO <= CAST('" & EscaparSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "

        End If
    End Sub
    ''' <summary>
    ''' Rejects a reversed range, focuses the "to" field, and shows the popup. A side left empty
    ''' skips its check, so one-sided ranges always pass.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'Para la Validacion del desde y hasta que no puede ser mayor para sucursal
        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            ' The branch values are compared as text; for example, "003" against "001" is rejected
            ' because "003" sorts after "001".
            If Me.TextBox1.Text > Me.TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        'Para la Validacion del desde y hasta que no puede ser mayor para las fechas
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' CDate parses the visible text with the current culture, and the check runs only when
            ' both date fields hold a value.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
End Class
End Namespace
