' Windows form that generates or reverts commission payments for a date range typed as dd/MM/yyyy
' into TextBox2 (from) and TextBox13 (to). Before generating, it checks the COMISIONVENTA table so
' that each new run starts no later than the day after the latest stored end date. Before
' reverting, it also checks that table and reverts the highest generation code stored for that
' exact period. On load it applies fonts and colours to the child controls, clears the inputs and
' reads window state and gradient colours from ElriVo.xml next to the assembly. It writes the same
' keys back when the form closes. Option Compare Text makes every string "=" and "<>" here
' case-insensitive, including XML key names and the "bin" folder check.
Option Compare Text

Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.xml
Imports System.IO

Namespace stock
Partial Public Class GenerarPagoComision
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentVentas As New SentVentas.Ventas
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filled by ArmarCondicion: condiciones starts with WHERE for a query that has no filter yet,
    ''' and condicionVendedor starts with AND to be appended after an existing WHERE.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionVendedor As String = ""
    Dim recalcostopromedio As Boolean
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Names of the two picker colours, refreshed by ColorChanged each time either picker changes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True
    ''' <summary>
    ''' Refresh comes first so the gradient is repainted with the new colour, and the colour names
    ''' are then cached.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left picker colour to the
    ''' bottom-right one, replacing the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)


        Dim b As Brush

        ' Any painting error is swallowed so that a bad colour or size cannot break the form's
        ' painting. The Finally block still disposes the brush whenever it was created.
        Try

            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
        Finally

            If (Not (b) Is Nothing) Then

                b.Dispose()

            End If

        End Try

    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a resize needs a full repaint or the old
    ''' gradient would stay stretched over the new area.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Every "add" element under
    ''' configuration/Usuario needs both key and value attributes, because GetNamedItem returns
    ''' Nothing for a missing one and .Value then throws.
    ''' </summary>
    Public Sub Configuraciones()

        Dim laRuta As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim ElriVoFile As String = laRuta.Location
        Dim exePath As String = ElriVoFile
        exePath = Path.GetDirectoryName(ElriVoFile)

        Dim configFile As New FileInfo(exePath & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument

        xmlDoc.Load(configFile.FullName)

        Dim xmlItem As XmlNode
        ' Walks the direct children of configuration/Usuario. Non-"add" nodes are skipped, and
        ' keys not listed below are ignored.
        For Each xmlItem In xmlDoc("configuration")("Usuario")
            If xmlItem.Name = "add" Then
                If xmlItem.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVenta" Then
                    ' A value of "1" maximises the form; any other value, including an empty one,
                    ' gives the normal window state.
                    If xmlItem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If


                If xmlItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' Color.FromName turns the stored name back into a colour. Setting a picker
                    ' raises ColorChanged, which repaints the background.
                    TopLeftColor.Color = System.Drawing.Color.FromName(xmlItem.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If xmlItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(xmlItem.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites ElriVo.xml on close. Only keys already present are updated; nothing is added for a
    ''' missing key.
    ''' </summary>
    Private Sub RangoCobranzasVendedorVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim laRuta As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim ElriVoFile As String = laRuta.Location
        Dim exePath As String = ElriVoFile
        exePath = Path.GetDirectoryName(ElriVoFile)

        Dim configFile As New FileInfo(exePath & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument

        xmlDoc.Load(configFile.FullName)

        Dim xmlItem As XmlNode
        ' Same traversal as Configuraciones. The values written here ("1"/"0" and colour names)
        ' are exactly what Configuraciones reads on the next load.
        For Each xmlItem In xmlDoc("configuration")("Usuario")
            If xmlItem.Name = "add" Then
                If xmlItem.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVenta" Then
                    If WindowState = FormWindowState.Maximized Then
                        xmlItem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlItem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xmlItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    ' The pickers' current colours are written, whether or not ColorChanged has run.
                    xmlItem.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If

                If xmlItem.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    xmlItem.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next


        ' Saving overwrites ElriVo.xml in place with the updated attribute values.
        xmlDoc.Save(configFile.FullName)


    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl; nested controls are not visited, because there
    ''' is no recursion. Controls are matched by their exact type name, so a subclass with another
    ''' name keeps its default look. Each size is the shared Principal setting plus 0.25 point, and
    ''' each colour is split into red, green and blue by the Funcion helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFun As New Funcion.Funcion
        Dim tamano1, tamano2, tamano3, tamano4 As Single

        tamano1 = Principal.TAMANO1 + 0.25
        tamano2 = Principal.TAMANO2 + 0.25
        tamano3 = Principal.TAMANO3 + 0.25
        tamano4 = Principal.TAMANO4 + 0.25

        For Each SC As Control In elControl.Controls

            If SC.GetType.Name = "TextBox" Or SC.GetType.Name = "RadioButton" Or SC.GetType.Name = "TxtConta" Or _
                   SC.GetType.Name = "ComboBox" Then
                SC.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                SC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFun.ColorRed(Principal.CONCOLOR1), Byte), Integer), CType(CType(sentFun.ColorGreen(Principal.CONCOLOR1), Byte), Integer), CType(CType(sentFun.ColorBlue(Principal.CONCOLOR1), Byte), Integer))
            End If

            If SC.GetType.Name = "Label" Or SC.GetType.Name = "GroupBox" Then
                SC.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano2, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                SC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFun.ColorRed(Principal.CONCOLOR2), Byte), Integer), CType(CType(sentFun.ColorGreen(Principal.CONCOLOR2), Byte), Integer), CType(CType(sentFun.ColorBlue(Principal.CONCOLOR2), Byte), Integer))
            End If

            If SC.GetType.Name = "CheckBox" Then
                SC.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                SC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFun.ColorRed(Principal.CONCOLOR4), Byte), Integer), CType(CType(sentFun.ColorGreen(Principal.CONCOLOR4), Byte), Integer), CType(CType(sentFun.ColorBlue(Principal.CONCOLOR4), Byte), Integer))
            End If

            If SC.GetType.Name = "Button" Then
                SC.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano3, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                SC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFun.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFun.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFun.ColorBlue(Principal.CONCOLOR3), Byte), Integer))
            End If

            ' Every direct child, styled or not, gets the Escape handler. Calling this method
            ' twice would attach Salir twice.
            AddHandler SC.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Closes the form when Escape (ASCII 27) is pressed in any control wired by AsignarEventos.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' A text of "0" shows nothing. Because of this, validation helpers whose result is passed
    ''' straight in can signal "no message". Any other text appears in a popup titled ElriVo that
    ''' shows itself, fades at speed 25 and hides itself.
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
    ''' Resets the Tag of each input to "0" and blanks the inputs and labels. It also clears the
    ''' shared campo_clave_tablas so an earlier lookup is not reused. Finally, it pre-fills the
    ''' to-date box with today's date.
    ''' </summary>
    Public Sub Limpiar()

        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"

        TextBox2.Text = "" : TextBox7.Text = "" : TextBox10.Text = "" : TextBox13.Text = ""
        Label3.Text = "" : Label6.Text = "" : Label11.Text = "" : Label14.Text = ""
        campo_clave_tablas = 0
        TextBox13.Text = funFecha()
    End Sub

    Public Sub texto()

        ' The & in each button caption sets its Alt shortcut: Alt+G generates, Alt+R reverts and
        ' Alt+L clears.
        Label7.Text = "Desde Fecha" : Label10.Text = "Hasta Fecha" : Label21.Text = "Desde Vendedor" : Label27.Text = "Hasta Vendedor"
        cmdMostrar.Text = "&Generar" : Tool.SetToolTip(cmdMostrar, "Generar pago de comision")
        cmdRevertir.Text = "&Revertir" : Tool.SetToolTip(cmdRevertir, "Revertir pago de comision")
        cmdLimpiar.Text = "&Limpiar" : Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' Builds today's date as day, month and four-digit year joined by literal slashes, for example
    ''' "05/03/" followed by the year. The separator therefore does not depend on the regional date
    ''' separator.
    ''' </summary>
    Private Function funFecha() As String

        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")

    End Function
    ''' <summary>
    ''' Order matters: styling runs first, then Limpiar fills the to-date, then captions are set.
    ''' Configuraciones runs last so that the saved window state and colours override the defaults.
    ''' </summary>
    Private Sub RangoCobranzasVendedorVenta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        TextBox7.Focus()
    End Sub
    Public Sub buscar_tabla(ByVal nombre_tabla As String, _
                               ByVal nombre_campo_descripcion As String, _
                               ByVal nombre_campo_codigo As String, _
                               ByVal nombre_campo_numcodigo As String, _
                               Optional ByVal orden As Long = 0)

        Dim busqueda As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        ' Reset first, so that after a cancelled dialog Campo_clave_tablas stays 0 and callers can
        ' treat 0 as "nothing chosen".
        MdBuscador.Campo_clave_tablas = 0
        ' The table and column names are handed over through shared search fields before the
        ' dialog opens.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla


        busqueda.Text = nombre_tabla
        busqueda.ShowDialog()
        If busqueda.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros = busqueda.ResultadoBusqueda

            MdBuscador.Campo_clave_tablas = res.CodBuscar
        End If
        busqueda.Dispose()


    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Nothing happens unless both dates are filled in. The to-date may not be earlier than the
        ' from-date, and equal dates are accepted.
        If TextBox13.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                TextBox2.Focus()
                Exit Sub
            End If
            ' The button stays disabled while the request runs. Every path below turns it back on,
            ' either directly or inside Generar.
            cmdMostrar.Enabled = False
            Dim msg As String
            Dim frmX As New frmMensaje

            frmX.lblMensaje.Text = "Desea realizar el proceso de generación de comisión?"
            frmX.ShowDialog()
            If frmX.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim existeProcesoGeneral As Integer = 0
                Dim maximaFechaGeneral As String = ""
                existeProcesoGeneral = CInt(sentFuncion.ExecuteScalar("SELECT COUNT(ISNULL(CODCOMISION,0)) AS maximo FROM COMISIONVENTA WHERE FECHAPROCESO = '" & Replace(TextBox2.Text.Trim(), "'", "''") & "' AND FECHAPROCESOFIN = '" & Replace(TextBox13.Text.Trim(), "'", "''") & "'"))
                ' Latest end date of any earlier run for this company. A result of "0" is treated
                ' like an empty one, meaning no earlier run, and generation goes ahead.
                maximaFechaGeneral = sentFuncion.ExecuteScalar("SELECT MAX(FECHAPROCESOFIN) AS maximo FROM COMISIONVENTA WHERE CODEMPRESA = " & EmpCodigo & "")
                If maximaFechaGeneral = "0" Then maximaFechaGeneral = ""

                If maximaFechaGeneral = "" Then
                    Generar()
                Else
                    ' Periods must be contiguous. If the latest stored end is day 10 and the new
                    ' start is day 11, DATEDIFF gives 1 and generation runs. A start on day 13
                    ' gives 3 and is rejected, and a start on or before day 10 is rejected by the
                    ' Else branch.
                    If CDate(maximaFechaGeneral) < CDate(TextBox2.Text) Then
                        Dim difDias As Integer = sentFuncion.ExecuteScalar(" SELECT DATEDIFF(DAY,'" & maximaFechaGeneral & "','" & Replace(TextBox2.Text.Trim(), "'", "''") & "')")
                        If difDias > 1 Then
                            msg = "Ya se genero un proceso con fecha hasta: " & maximaFechaGeneral & " el desde debe ser un dia despues de esta fecha !!"
                            MessageBox.Show(msg)
                            TextBox2.Text = ""
                            TextBox2.Focus()
                            cmdMostrar.Enabled = True
                        Else
                            Generar()
                        End If
                    Else
                        msg = "Ya se genero un proceso con fecha hasta: " & maximaFechaGeneral & " el desde debe ser mayor a esta fecha !!"
                        MessageBox.Show(msg)
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        cmdMostrar.Enabled = True
                    End If
                End If
            Else
                cmdMostrar.Enabled = True
            End If
            frmX.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Passes company, user and the from/to texts to the sales layer. On either outcome it shows a
    ''' popup, re-enables the button and clears the form through Limpiar.
    ''' </summary>
    Public Sub Generar()
        Dim resp As Boolean
        resp = sentVentas.GenerarPagoComision2(EmpCodigo, UsuCodigo, TextBox2.Text, TextBox13.Text)
        If resp = True Then
            Mensaje("Se genero correctamente")
            cmdMostrar.Enabled = True
        Else
            Mensaje("No se pudo generar")
            cmdMostrar.Enabled = True
        End If
        Limpiar()
    End Sub
    ''' <summary>
    ''' Reverts the generation whose code is given, for the current company, user and typed period.
    ''' Unlike Generar, it leaves the inputs in place after the call.
    ''' </summary>
    Public Sub Revertir(ByVal CodGeneracion)
        Dim resp As Boolean
        resp = sentVentas.RevertirPagoComision(CodGeneracion, EmpCodigo, UsuCodigo, TextBox2.Text, TextBox13.Text)
        If resp = True Then
            Mensaje("Se revirtio correctamente")
            cmdRevertir.Enabled = True
        Else
            Mensaje("No se pudo revertir")
            cmdRevertir.Enabled = True
        End If
    End Sub
    Public Sub InformeComisionCobros()
        Dim ruta As String
        Dim funsist As New Funcion.Sistema
        Dim si As New SentInformes.Informes
        Dim frmInformes As New VerInformes

        ' When the application path ends in "bin", the last four characters (the separator plus
        ' "bin") are cut off. The schema file DsBalance.xsd is then looked up in the parent
        ' folder.
        ruta = funsist.AppPath(False)

        Try
            Dim carpeta As String = ruta.Substring(ruta.Length - 3, 3)
            If carpeta = "bin" Then ruta = ruta.Substring(0, ruta.Length - 4)
        Finally
        End Try

        ruta = ruta + "\DsBalance.xsd"

        Dim FrmVerInformes As New VerInformes

    End Sub

    ''' <summary>
    ''' Both filters are reset first. Both ends typed gives an inclusive range on NUMVENDEDOR, and
    ''' one end gives a one-sided bound. None typed leaves both filters empty, so no seller filter
    ''' applies. The values are compared as text and single quotes are doubled before they go into
    ''' the SQL.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionVendedor = ""
        If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = " WHERE VN.NUMVENDEDOR >= '" & Replace(TextBox7.Text.Trim, "'", "''") & "' AND VN.NUMVENDEDOR <= '" & Replace(TextBox10.Text.Trim, "'", "''") & "' "
            condicionVendedor = " AND VN.NUMVENDEDOR >= '" & Replace(TextBox7.Text.Trim, "'", "''") & "' AND VN.NUMVENDEDOR <= '" & Replace(TextBox10.Text.Trim, "'", "''") & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = " WHERE VN.NUMVENDEDOR >= '" & Replace(TextBox7.Text.Trim, "'", "''") & "' "
            condicionVendedor = " AND VN.NUMVENDEDOR >= '" & Replace(TextBox7.Text.Trim, "'", "''") & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = " WHERE VN.NUMVENDEDOR <= '" & Replace(TextBox10.Text.Trim, "'", "''") & "' "
            condicionVendedor = " AND VN.NUMVENDEDOR <= '" & Replace(TextBox10.Text.Trim, "'", "''") & "' "
        End If

    End Sub


    ''' <summary>
    ''' Accepts only slash, digits, Backspace, Enter, space and "*". Any other key sets KeyAscii to
    ''' 0, and the character is then dropped.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim InBind As Object
        Dim KeyAscii As Short = Asc(e.KeyChar)
        InBind = "/0123456789" & vbBack & vbCr & " *"
        If InStr(CStr(InBind), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' A slash is added automatically before a digit typed at length 2 or 5. For example,
            ' with "01" in the box, typing "0" gives "01/0", which builds dd/MM/yyyy as you type.
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If KeyAscii = 13 Then TextBox13.Focus()
            ' "*" fills in today's date and is then swallowed so that it does not show up in the
            ' box.
            If KeyAscii = 42 Then TextBox2.Text = funFecha() : KeyAscii = 0
        End If
        ' Setting Handled stops the rejected or swallowed key from reaching the textbox.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same date filter as the from-date box but without space or "*". Enter moves to the Generar
    ''' button instead of to the next field.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim InBind As Object
        Dim KeyAscii As Short = Asc(e.KeyChar)
        InBind = "/0123456789" & vbBack & vbCr
        If InStr(CStr(InBind), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
                TextBox13.AppendText("/")
            End If
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down arrows move through the chain TextBox7, TextBox10, TextBox2 and TextBox13. The
    ''' first box ignores Up and the last box ignores Down.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()

            Case Keys.Down
                TextBox13.Focus()

        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down

        End Select

    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub


    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox2.Focus()

        End Select

    End Sub


    ''' <summary>
    ''' A parseable date is rewritten in the standard form that CDate produces. An empty or
    ''' unparseable date shows a popup and takes focus back.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                Try
                    TextBox2.Text = CDate(TextBox2.Text)
                Catch ex As Exception
                    Mensaje("Por favor ingrese una fecha válida")
                    TextBox2.Focus()
                End Try
            Finally
            End Try
        Else
            Mensaje("Por favor ingrese una fecha válida")
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

        If TextBox13.Text.Length <> 0 Then
            Try
                ' The to-date is normalised the same way and then checked against the from-date.
                ' If the from-date cannot be parsed, that CDate throws too, and the generic
                ' invalid-date popup is shown.
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        Else
            Mensaje("Por favor ingrese una fecha válida")
            TextBox13.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Calls three sentFuncion helpers with the seller box, its label, the VENDEDOR table and its
    ''' columns. Each helper's result is shown unless it equals "0". Clearing the box also clears
    ''' its description label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If
    End Sub


    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub


    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up


            Case Keys.Down

        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            'RUTINA PARA MOVER EL FOCO
            TextBox10.Focus()
        End If
        ' "*" opens the seller lookup. A non-zero key means a row was chosen; its key goes to Tag,
        ' its number to Text and its description to the label. The asterisk itself is then
        ' swallowed.
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", _
                        "DESVENDEDOR", _
                        "CODVENDEDOR", _
                        "NUMVENDEDOR", _
                        "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then

                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = campo_numero_tablas
                Label6.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the from-date box. Unlike "*", the Enter key is not swallowed.
        If KeyAscii = 13 Then
            'RUTINA PARA MOVER EL FOCO
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", _
                        "DESVENDEDOR", _
                        "CODVENDEDOR", _
                        "NUMVENDEDOR", _
                        "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If campo_clave_tablas <> 0 Then

                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = campo_numero_tablas
                Label14.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    ''' <summary>
    ''' The button is disabled at the start, and every outcome re-enables it, Revertir included.
    ''' </summary>
    Private Sub cmdRevertir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevertir.Click
        cmdRevertir.Enabled = False
        Dim frmX As New frmMensaje

        frmX.lblMensaje.Text = "Desea realizar el proceso de reversion de pago de comisión?"
        frmX.ShowDialog()
        If frmX.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim maximaFecha As Integer = 0
            Dim existeProceso As Integer = 0
            ' Looks only for runs whose stored start and end match the typed texts exactly, within
            ' the current company.
            existeProceso = CInt(sentFuncion.ExecuteScalar("SELECT COUNT(ISNULL(CODGENERACION,0)) AS maximo FROM COMISIONVENTA WHERE FECHAPROCESO = '" & Replace(TextBox2.Text.Trim(), "'", "''") & "' AND FECHAPROCESOFIN = '" & Replace(TextBox13.Text.Trim(), "'", "''") & "' AND CODEMPRESA = " & EmpCodigo & ""))
            If existeProceso <> 0 Then
                ' When several generations share the same period, the highest code is the one that
                ' gets reverted.
                maximaFecha = CInt(sentFuncion.ExecuteScalar("SELECT MAX(ISNULL(CODGENERACION,0)) AS maximo FROM COMISIONVENTA WHERE FECHAPROCESO = '" & Replace(TextBox2.Text.Trim(), "'", "''") & "' AND FECHAPROCESOFIN = '" & Replace(TextBox13.Text.Trim(), "'", "''") & "' AND CODEMPRESA = " & EmpCodigo & ""))
                If maximaFecha > 0 Then
                    Revertir(maximaFecha)
                Else
                    Mensaje("No existen datos en el periodo indicado")
                    cmdRevertir.Enabled = True
                End If
            Else
                Mensaje("No existen datos en el periodo indicado")
                cmdRevertir.Enabled = True
            End If
        Else
            cmdRevertir.Enabled = True
        End If
        ' The confirmation dialog is disposed here whatever the answer was.
        frmX.Dispose()


    End Sub
End Class
End Namespace
