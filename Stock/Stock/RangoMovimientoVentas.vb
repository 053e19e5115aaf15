' The form collects the filters for a sales movement report: a branch range, a date range, a
' currency and its exchange rate. On Load it styles the controls, fills the fields with defaults
' (the user's branch, today's date, the default currency and its rate) and restores the window
' state and gradient colours from ElriVo.xml. Closing writes those settings back to the same file.
' The show button validates the fields, rebuilds the SQL condition fragments and runs the report.
' Pressing '*' in a code field opens a BuscarCodigo lookup, and the arrow and Enter keys move
' focus around a fixed cycle of fields.
Imports SentInformes.Informes
Imports funcion.funcion
Imports System.IO
Imports System.Xml
Imports Bd.BaseDeDatos
Imports Microsoft.Win32
Imports API.API
Namespace stock
Partial Public Class RangoMovimientoVentas
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New funcion.Funcion
    ''' <summary>
    ''' SQL filter fragments that ArmarCondicion rebuilds on every show click. Each non-empty
    ''' fragment starts with AND, so it can be appended to a WHERE clause that already has a
    ''' condition.
    ''' </summary>
    Dim condiciones As String
    Dim condicionDevolucion As String
    ''' <summary>
    ''' Holds the code chosen in the last buscar_tabla lookup. It holds "0" when the lookup is
    ''' cancelled or the form is cleared, which is why callers test it with Val.
    ''' </summary>
    Dim campo_clave_tablas As String
    ''' <summary>
    ''' canDecimales is set by DecimalMoneda from the selected currency's DECIMALES column.
    ''' </summary>
    Dim decimales, canDecimales As Integer
    ''' <summary>
    ''' Set only by ColorChanged and written to the XML file by the Closing handler.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String


    ''' <summary>
    ''' Repaints with the new colours and keeps their names. The Closing handler writes these names
    ''' back for Configuraciones to rebuild with Funcion.AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh makes OnPaintBackground redraw the gradient with the new colours.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any error while building or drawing the brush is swallowed, so a failed paint leaves the
    ''' background as it was instead of throwing.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oGradientBrush As Drawing.Brush

        Try

            oGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing if the LinearGradientBrush constructor throws, for example
            ' on a zero-size client area, so it is only disposed when it was actually created.
            If Not (oGradientBrush Is Nothing) Then oGradientBrush.Dispose()
        End Try
    End Sub
    Private Sub RangoMovimientoVentas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A repaint on every resize stretches the gradient to the new size, so no stale strips are
        ' left at the edges.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml in the executable's folder.
    ''' Only "add" elements under configuration/Usuario are read, so comments and other nodes there
    ''' are skipped. A value of "1" maximises the form; any other value restores normal size.
    ''' </summary>
    Public Sub Configuraciones()

        Dim infoReader As System.IO.FileInfo
        ' The settings file is looked up next to the executing assembly, not in the current
        ' directory.
        Dim appPath As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim path_arch As String = appPath
        path_arch = System.IO.Path.GetDirectoryName(appPath)
        infoReader = New System.IO.FileInfo(path_arch & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        ' A missing or malformed file raises an exception out of this method, and from there out
        ' of the Load handler.
        doc.Load(infoReader.FullName)
        Dim nodo As XmlNode
        ' The indexers take the first child element named configuration and then its first child
        ' named Usuario, and the loop walks every child node of Usuario.
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Each add element needs both key and value attributes, because .Value is read
                ' straight off GetNamedItem.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentas" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If


            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it opens the same file, finds the same three keys and overwrites
    ''' their values. Keys that are missing are not created, so a file without them keeps nothing.
    ''' </summary>
    Private Sub RangoMovimientoDeVentas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim infoReader As System.IO.FileInfo
        Dim appPath As String = System.Reflection.Assembly.GetExecutingAssembly.Location
        Dim path_arch As String = appPath
        path_arch = System.IO.Path.GetDirectoryName(appPath)
        infoReader = New System.IO.FileInfo(path_arch & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(infoReader.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentas" Then
                    ' Only Maximized is stored as "1". Normal and Minimized both become "0", which
                    ' Configuraciones restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoMovimientoVentasColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saving rewrites the whole document, so every node that was not touched is kept as it was
        ' loaded.
        doc.Save(infoReader.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl by type name and hooks the Escape handler to each
    ''' one. Children of nested containers are not visited, which is why Load calls it again for
    ''' GroupBox2.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)
        Dim sentFun As New funcion.Funcion
        Dim tamanoLetra1, tamanoLetra2, tamanoLetra3, tamanoLetra4 As Single
        ' Font sizes come from the shared TAMANO values plus a quarter point; for example, TAMANO1
        ' of 8 gives 8.25 pt.
        tamanoLetra1 = CType(TAMANO1, Double) + 0.25
        tamanoLetra2 = CType(TAMANO2, Double) + 0.25
        tamanoLetra3 = CType(TAMANO3, Double) + 0.25
        tamanoLetra4 = CType(TAMANO4, Double) + 0.25
        Dim ctrlControl As Windows.Forms.Control
        For Each ctrlControl In elControl.Controls


            ' Types are matched by their runtime name only, so a subclass with any other name gets
            ' no styling.
            If ctrlControl.GetType().Name = "TextBox" Or ctrlControl.GetType().Name = "RadioButton" Or ctrlControl.GetType().Name = "TxtConta" _
                Or ctrlControl.GetType().Name = "ComboBox" Then
                ctrlControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR value is split into red, green and blue by Funcion. The Byte
                ' conversion requires each part to lie between 0 and 255.
                ctrlControl.ForeColor = Drawing.Color.FromArgb(CType(sentFun.ColorRed(CONCOLOR1), Byte), CType(sentFun.ColorGreen(CONCOLOR1), Byte), CType(sentFun.ColorBlue(CONCOLOR1), Byte))
            End If
            If ctrlControl.GetType().Name = "Label" Or ctrlControl.GetType().Name = "GroupBox" Then

                ctrlControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra2, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlControl.ForeColor = Drawing.Color.FromArgb(CType(sentFun.ColorRed(CONCOLOR2), Byte), CType(sentFun.ColorGreen(CONCOLOR2), Byte), CType(sentFun.ColorBlue(CONCOLOR2), Byte))
            End If
            If ctrlControl.GetType().Name = "CheckBox" Then

                ctrlControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra1, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlControl.ForeColor = Drawing.Color.FromArgb(CType(sentFun.ColorRed(CONCOLOR4), Byte), CType(sentFun.ColorGreen(CONCOLOR4), Byte), CType(sentFun.ColorBlue(CONCOLOR4), Byte))
            End If
            If ctrlControl.GetType().Name = "Button" Then
                ctrlControl.Font = New System.Drawing.Font("Microsoft Sans Serif", tamanoLetra3, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlControl.ForeColor = Drawing.Color.FromArgb(CType(sentFun.ColorRed(CONCOLOR3), Byte), CType(sentFun.ColorGreen(CONCOLOR3), Byte), CType(sentFun.ColorBlue(CONCOLOR3), Byte))
            End If
            ' Every child gets the handler whatever its type, so Escape closes the form from any
            ' control that raises KeyPress.
            AddHandler ctrlControl.KeyPress, AddressOf Me.Salir

        Next
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        ' 27 is the ASCII Escape code. Closing the form runs the Closing handler, which saves the
        ' settings.
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A text of "0" means there is nothing to show, so callers can pass validation results
        ' straight through.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            ' Setting AutoShow after the title and message displays the popup with those values;
            ' with AutoHide on, it then fades by itself.
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Restores every filter to its default: an empty from-date, today as the to-date, the user's
    ''' branch (SucCodigo) at both ends of the range and the default currency with its rate.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        TextBox13.Tag = 0
        TextBox2.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        ' The to-date ends as today in dd/MM/yyyy; MonedaCotizacion reads this date to look up the
        ' rate.
        TextBox13.Text = funFecha()

        TextBox3.Tag = SucCodigo
        TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label3.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox4.Tag = SucCodigo
        TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label4.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        ' Rebinds the default currency and, through it, reloads the exchange rate for the new
        ' to-date.
        MonedaPredeterminada()
        campo_clave_tablas = 0
        TextBox2.Focus()

    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips. It also resets the rate box to CANDECIMALESIMPORTE decimals,
    ''' which DecimalMoneda may later change back to 0.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy from three Format calls; day 5 of month 3 gives "05/03/"
    ''' followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        funFecha = fecha
    End Function
    Private Sub MonedaCotizacion()

        Try
            DecimalMoneda()
            Dim dsMonedaCotizacion As New DataSet
            ' Looks up the rate for the currency code kept in TextBox1.Tag on the to-date, not the
            ' from-date.
            dsMonedaCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox1.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Venta from the first row into Text. Clearing
            ' the binding right away keeps that value without leaving the box tied to the data
            ' set, so the user can overwrite it.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMonedaCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Finally runs whether or not the lookup failed, so an empty rate always prompts the
            ' user to enter one.
            If TxtMoneda1.Text.Length = 0 Then
                Me.Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub
    Private Sub RangoMovimientoVentas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Styling runs first so that the controls already carry the shared fonts and colours when
        ' the later steps fill them.
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)

        Limpiar()
        Call texto()
        ' The saved window state and colours are applied after the defaults are filled in.
        Configuraciones()

        ' texto has just reset the decimals to CANDECIMALESIMPORTE, so DecimalMoneda reapplies the
        ' company rule before the rate is reloaded.
        DecimalMoneda()
        MonedaCotizacion()

    End Sub
    ''' <summary>
    ''' Fills the shared variables CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus, then
    ''' opens BuscarCodigo modally. The chosen code is left in campo_clave_tablas, or "0" when the
    ''' dialog is not confirmed with OK.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)

        Dim sentBuscar As New BuscarCodigo
        Dim sentFuncion1 As New funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        sentBuscar.Text = nombre_tabla
        sentBuscar.ShowDialog()
        If sentBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim resultado_busqueda As parametros = sentBuscar.ResultadoBusqueda
            campo_clave_tablas = resultado_busqueda.CodBuscar
        End If
        ' The dialog was shown with ShowDialog, so it is not disposed on close and must be
        ' released here.
        sentBuscar.Dispose()

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The conditions are rebuilt from the current field values only after every check passes,
        ' right before the report runs.
        If Validaciones() Then
            ArmarCondicion()
            InformeMovimientoVentas()

        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Checks the from-date, the to-date, the currency and the rate, in that order, and stops at
    ''' the first failure. It reports the failure, clears a bad date and puts focus on the field to
    ''' fix. IsDate follows the current culture.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If IsDate(TextBox2.Text.Trim) = False Then
            Me.Mensaje("Fecha Desde no Válida")
            TextBox2.Text = ""
            TextBox2.Focus()
            Return False
        End If
        If IsDate(TextBox13.Text.Trim) = False Then
            Me.Mensaje("Fecha Hasta no Válida")
            TextBox13.Text = ""
            TextBox13.Focus()
            Return False
        End If
        If TextBox1.Text.Trim.Length = 0 Then
            Me.Mensaje("Especifique moneda del Informe")
            TextBox1.Focus()
            Return False
        End If
        If TxtMoneda1.Text.Trim.Length = 0 Then
            Me.Mensaje("Ingrese una Cotización para la Moneda " & Label23.Text & " ")
            TxtMoneda1.Focus()
            Return False

        End If

        Return True
    End Function
    Private Sub ArmarCondicion() 'ARMA LA CONDICION DE LA TABLA SEGUN LAS OPCIONES ELEGIDAS

        condiciones = ""
        condicionDevolucion = ""

        ' The three branch cases are exclusive; when both branch boxes are empty, no branch filter
        ' is added. Quotes are doubled so the text stays inside one SQL literal. For example, 001
        ' to 005 gives AND SU.NUMSUCURSAL >= '001' AND SU.NUMSUCURSAL <= '005'.
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            ' Branch numbers are compared as text, so '10' sorts before '9'.
            condiciones = condiciones & "AND SU.NUMSUCURSAL >= '" & Replace(TextBox3.Text, "'", "''") & "' AND SU.NUMSUCURSAL <= '" & Replace(TextBox4.Text, "'", "''") & "' "
            condicionDevolucion = condicionDevolucion & "AND SU.NUMSUCURSAL >= '" & Replace(TextBox3.Text, "'", "''") & "' AND SU.NUMSUCURSAL <= '" & Replace(TextBox4.Text, "'", "''") & "' "

        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND SU.NUMSUCURSAL >= '" & Replace(TextBox3.Text, "'", "''") & "'"
            condicionDevolucion = condicionDevolucion & "AND SU.NUMSUCURSAL >= '" & Replace(TextBox3.Text, "'", "''") & "'"

        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condiciones = condiciones & "AND SU.NUMSUCURSAL <= '" & Replace(TextBox4.Text, "'", "''") & "' "
            condicionDevolucion = condicionDevolucion & "AND SU.NUMSUCURSAL <= '" & Replace(TextBox4.Text, "'", "''") & "' "
        End If
        ' The date range goes only into condiciones. The database casts the text itself, so how it
        ' reads dd/MM/yyyy follows the server's date settings.
        If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & Replace(TextBox2.Text.Trim, "'", "''") & "' AS DATETIME) AND CAST('" & Replace(TextBox13.Text.Trim, "'", "''") & "' AS DATETIME) "

        End If


    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Any key not in this list is turned into 0 and swallowed at the end.
        Dim lista As Object = "/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(lista, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        ' Typing a digit when the text is 2 or 5 characters long inserts the slash first, so "05"
        ' followed by 0 becomes "05/0".
        If tecla >= 48 And tecla <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
            TextBox2.AppendText("/")
        End If
        If tecla = 13 Then
            TextBox13.Focus()
        End If
        ' 42 is '*': the box is filled with today's date and the keystroke itself is discarded.
        If tecla = 42 Then

            TextBox2.Text = funFecha()
            Me.Mensaje("Fecha de Hoy")
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Works like the from-date handler, but Enter moves on to the currency field.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim lista As Object = "/0123456789*" & Chr(Keys.Back) & Chr(Keys.Enter)
        If InStr(lista, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla >= 48 And tecla <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
            TextBox13.AppendText("/")
        End If
        If tecla = 13 Then
            TextBox1.Focus()
        End If
        If tecla = 42 Then

            TextBox13.Text = funFecha()
            Me.Mensaje("Fecha de Hoy")
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The arrow keys move focus around a cycle: TextBox3, TextBox4, from-date, to-date, currency,
    ''' rate and back to TextBox3. Up goes one step back and Down one step forward.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down

                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                ' Converting to Date and back to String rewrites the text in the current culture's
                ' short date format; text that cannot be converted falls into the Catch.
                TextBox2.Text = CType(TextBox2.Text, Date)
                If TextBox13.Text.Trim.Length <> 0 Then
                    ' A from-date later than the to-date is reported and focus returns here, but
                    ' the value is kept.
                    If CType(TextBox13.Text, Date) < CType(TextBox2.Text, Date) Then
                        Me.Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        TextBox2.Focus()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception
                Me.Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same normalisation as the from-date, checking the range from the other side.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CType(TextBox13.Text, Date)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CType(TextBox2.Text, Date) > CType(TextBox13.Text, Date) Then
                        Me.Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                        Exit Sub
                    End If
                End If


            Catch ex As Exception
                Me.Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Sets two independent settings. The rate box follows the company-wide flag from
    ''' DecimalPrincipal, while canDecimales follows the DECIMALES column of the currency typed in
    ''' TextBox1, where "0" means no decimals.
    ''' </summary>
    Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Existing bindings are removed first, because binding the same property twice raises
            ' an exception.
            TextBox1.DataBindings.Clear()
            Label23.DataBindings.Clear()


            Label23.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            ' Tag holds the internal currency code, and MonedaCotizacion uses it for the rate
            ' lookup. These bindings stay live, unlike the rate box's binding.
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            MonedaCotizacion()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' An empty currency number after binding means no default row was found, and the user
            ' is asked to pick a currency.
            If TextBox1.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            ' Validar_Tabla returns the currency code for the typed number; a result of 0 is
            ' treated as not found, and the form falls back to the default currency.
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Me.Mensaje("Moneda no esta definida")
                MonedaPredeterminada()
            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo)
                ' The rate is reloaded for the newly validated currency.
                MonedaCotizacion()
                ' A description of "0" is treated as no description and shown as blank.
                If Label23.Text = "0" Then
                    Label23.Text = ""
                End If
            End If


        Else
            Label23.Text = ""
        End If


    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        ' '*' opens the currency lookup and fills the code, number and description from the chosen
        ' row. The keystroke is discarded.
        If tecla = 42 Then
            Dim sentBuscar As New BuscarCodigo
            Dim sentFuncion1 As New funcion.Funcion
            CodigoBus = "CODMONEDA"
            NumCodigoBus = "NUMMONEDA"
            DescripcionBus = "DESMONEDA"
            NombretablaBus = "MONEDA"
            sentBuscar.Text = "Moneda"

            sentBuscar.ShowDialog()

            If sentBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim resultado_busqueda As parametros = sentBuscar.ResultadoBusqueda
                TextBox1.Tag = resultado_busqueda.CodBuscar
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox1.Tag, EmpCodigo)
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox1.Tag, EmpCodigo)
            End If
            sentBuscar.Dispose()
            e.Handled = True

        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox1.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Only characters found in the shared StringCadena are accepted; every other key is
        ' swallowed.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox4.Focus()
            End If
            If tecla = 42 Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
                ' A nonzero code means a branch was chosen; a cancelled lookup leaves the field
                ' unchanged.
                If Val(campo_clave_tablas) <> 0 Then
                    TextBox3.Tag = campo_clave_tablas
                    TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, EmpCodigo)
                    Label3.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox3.Tag, EmpCodigo)
                End If
                ' After a lookup the '*' itself is discarded so that it is not typed into the box.
                tecla = 0
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same as TextBox3_KeyPress for the upper branch bound, except Enter moves to the from-date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox2.Focus()
            End If
            If tecla = 42 Then
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)
                If Val(campo_clave_tablas) <> 0 Then
                    TextBox4.Tag = campo_clave_tablas
                    TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)
                    Label4.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox4.Tag, EmpCodigo)
                End If
                tecla = 0
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim msg As String
        ' The shared routine checks the branch number against SUCURSAL and fills Label3. Its
        ' returned message goes to Mensaje, where "0" shows nothing.
        msg = sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox3, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)
        Me.Mensaje(msg)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim msg As String
        msg = sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox4, Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)
        Me.Mensaje(msg)
    End Sub
End Class
End Namespace
