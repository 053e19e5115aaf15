' Collects a branch range, a date range and a seller range, checks them, and turns them into SQL
' filter fragments for queries over stock entries, sales and returns. Each input supports Enter
' and arrow-key navigation. Typing '*' opens a modal code lookup that rebinds the box to the
' chosen code, and leaving a box fills a description label and may show a popup message. Pressing
' Mostrar runs Validaciones, then ArmarCondicion, which rewrites the three condition fields, then
' the report call. On load the form styles its direct child controls, clears the inputs and sets
' captions, then restores window state and gradient colors from an XML settings file next to the
' executing assembly; closing writes those values back to the same file.
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports MetroFramework
Imports APIShopping
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms.DialogResult

Namespace stock
Partial Public Class RangoPlanillaMensualTipoVenta

    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Helper used for lookups, range descriptions and color components; AsignarEventos and
    ''' buscar_tabla declare their own local instance that hides this one.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion

#Region "Declaraciones globales"
    ''' <summary>
    ''' The three condition fields hold SQL fragments rebuilt by ArmarCondicion on each Mostrar
    ''' click; each is either empty or a chain of clauses that each start with "AND " and end with a
    ''' space.
    ''' </summary>
    Private condicionesIngreso As String
    Private condicionesVenta As String
    Private condicionesDevolucion As String
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged, and they are what _Closing writes back
    ''' as the saved gradient colors.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private canDecimales As Integer
#End Region

    ''' <summary>
    ''' Refresh makes OnPaintBackground repaint with the new gradient; the color names are kept so
    ''' _Closing can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two picker colors instead
    ''' of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim oBrush As Brush
        Try
            'This code creates a linear gradient brush which goes from topleft to bottmright selected colors. 
            'If the rectangle's height or width is 0 an ArgumentException is thrown. We catch this exception and 
            'Simply do not draw anything.
            oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            ' oBrush stays Nothing when the brush constructor throws, so this check avoids calling
            ' Dispose on a null reference.
            If Not oBrush Is Nothing Then
                oBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Repaints on every resize so the gradient is redrawn across the new client rectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads user settings from the XML file beside the running assembly. Under
    ''' configuration/Usuario, an add element whose key equals the form's Name sets the window state
    ''' ("1" is maximized, any other value is normal). Keys Name+"Color1" and Name+"Color2" set the
    ''' two picker colors by color name.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Asm As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asm.Location
        Dim Carpeta As String = Ruta
        Carpeta = Path.GetDirectoryName(Ruta)
        Dim fichero As New FileInfo(Carpeta + "\ElriVo.xml")
        Dim xmldoc As XmlDocument = New XmlDocument()
        xmldoc.Load(fichero.FullName)
        Dim nodolista As XmlNode
        ' Only element children named add are read; other nodes under Usuario fail the Name check
        ' and are skipped.
        For Each nodolista In xmldoc("configuration")("Usuario")
            If nodolista.Name = "add" Then
                If nodolista.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If nodolista.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodolista.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodolista.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodolista.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodolista.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves the window state as "1" or "0", plus the two color names, into the same add elements
    ''' that Configuraciones reads, then rewrites the file. Only existing nodes are updated, so a
    ''' key missing from the file is never created here.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Asm As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asm.Location
        Dim Carpeta As String = Ruta
        Carpeta = Path.GetDirectoryName(Ruta)
        Dim fichero As New FileInfo(Carpeta + "\ElriVo.xml")
        Dim xmldoc As XmlDocument = New XmlDocument()
        xmldoc.Load(fichero.FullName)
        Dim nodolista As XmlNode
        For Each nodolista In xmldoc("configuration")("Usuario")
            If nodolista.Name = "add" Then
                If nodolista.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodolista.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodolista.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodolista.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    nodolista.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodolista.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodolista.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmldoc.Save(fichero.FullName)
    End Sub

    ''' <summary>
    ''' Applies per-type fonts and text colors and attaches Salir to the form and to each of its
    ''' direct child controls. The loop does not recurse, so controls inside containers keep their
    ''' own handlers and styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        Dim sentFuncion As New Funcion.Funcion
        ' Each size is the application-wide size from Principal plus a quarter point; for example,
        ' a base of 8.0 gives 8.25.
        Dim TAMANO1 As Single = Principal.TAMANO1 + 0.25
        Dim TAMANO2 As Single = Principal.TAMANO2 + 0.25
        Dim TAMANO3 As Single = Principal.TAMANO3 + 0.25
        Dim TAMANO4 As Single = Principal.TAMANO4 + 0.25

        AddHandler elControl.KeyPress, AddressOf Salir

        For Each miControl As System.Windows.Forms.Control In elControl.Controls

            AddHandler miControl.KeyPress, AddressOf Salir

            ' Types are matched by exact runtime type name, so a derived control with a different
            ' type name keeps its designer font and color.
            If miControl.GetType.Name = "TextBox" Or miControl.GetType.Name = "RadioButton" Or miControl.GetType.Name = "TxtConta" Or miControl.GetType.Name = "ComboBox" Then

                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each RGB component from the helper is converted to Byte first, so a component
                ' outside 0..255 raises an OverflowException here.
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR1), Byte), Integer))

            End If
            If miControl.GetType.Name = "Label" Or miControl.GetType.Name = "GroupBox" Then

                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR2), Byte), Integer))

            End If
            If miControl.GetType.Name = "CheckBox" Then

                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR4), Byte), Integer))

            End If
            If miControl.GetType.Name = "Button" Then

                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte), Integer))

            End If
            If miControl.GetType.Name = "TxtMoneda" Then

                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte), Integer))

            End If
            If miControl.GetType.Name = "Combobox" Then

                miControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte), Integer))

            End If
        Next

    End Sub

    ''' <summary>
    ''' Closes the form on Esc (27). AsignarEventos attaches this to both the form and its children,
    ''' so Esc in a child input closes the form in addition to running that input's own KeyPress
    ''' handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Shows the text in the auto-hiding, fading popup. The value "0" means no message and shows
    ''' nothing, which lets callers pass results such as descripcion_rango's straight through.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

        Dim cMensDesplegar As String
        cMensDesplegar = mensaje_desplegar
        If Not cMensDesplegar = "0" Then

            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = cMensDesplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True

        End If

    End Sub

    ''' <summary>
    ''' Resets every filter: both range pairs and their four description labels are blanked, and
    ''' both date controls are set to today's short date string.
    ''' </summary>
    Sub Limpiar()

        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.Label18.Text = ""
        Me.Label30.Text = ""
        Me.Label20.Text = ""
        Me.Label32.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the visible captions and tooltips; Label1 to Label6 caption the branch, date and seller
    ''' range inputs.
    ''' </summary>
    Sub texto()

        Me.Label1.Text = "Desde Sucursal"
        Me.Label2.Text = "Hasta Sucursal"
        Me.Label3.Text = "Desde Fecha"
        Me.Label4.Text = "Hasta Fecha"
        Me.Label5.Text = "Desde Vendedor"
        Me.Label6.Text = "Hasta Vendedor"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Configuraciones runs after styling and clearing, so the stored window state and gradient
    ''' colors are applied last.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Opens the modal code lookup for the given table, handing over the table and column names
    ''' through shared fields on Principal before ShowDialog. On OK, the chosen key is left in
    ''' Campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Int64 = 0)

        Dim formbuscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Dim BuscarTabla As parametros
        ' Reset first so that closing the lookup without OK leaves the key at 0 instead of the
        ' previous pick.
        Campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla

        formbuscar.Text = nombre_tabla
        formbuscar.ShowDialog()

        If formbuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            BuscarTabla = formbuscar.ResultadoBusqueda
            Campo_clave_tablas = BuscarTabla.CodBuscar
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so Dispose is called
        ' explicitly.
        formbuscar.Dispose()

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2. '*' (42) opens the branch lookup and replaces the box contents with
    ''' the chosen code, and the key is then marked handled so the asterisk is not typed into the
    ''' box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then

            Dim DS As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' The old binding must be removed first, because adding a second binding to the same
            ' Text property throws an ArgumentException.
            Me.TextBox1.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()
            ' The box is bound to column NUMCODIGO of the table named Table in the returned
            ' DataSet, so it shows the code for key Campo_clave_tablas, which is 0 when the lookup
            ' was cancelled.
            DS = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))

            Me.Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            ' A description of "0" is shown as a blank label.
            If Me.Label18.Text = "0" Then Me.Label18.Text = ""
            e.Handled = True

        End If

        ' A null character (KeyAscii 0) is swallowed rather than passed to the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same flow as TextBox1_KeyPress for the upper branch bound: Enter moves on to Fecha1, and the
    ''' description goes to Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 42 Then

            Dim DS As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            Me.TextBox2.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()
            DS = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))

            Me.Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label30.Text = "0" Then Me.Label30.Text = ""
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2; '*' shows whatever message the date control currently reports.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Enter continues to the seller range; '*' shows the control's own message.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Arrow keys: Down walks TextBox1, TextBox2, Fecha1, Fecha2, TextBox5, TextBox6 and wraps back
    ''' to TextBox1. Up walks the same path in reverse, except that Up from TextBox1 goes to Fecha2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' On leaving the box, descripcion_rango fills Label18 for the typed branch number, and its
    ''' returned text goes to Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Each date control reports its own message when it is validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Conditions are rebuilt and the report is produced only when validation passes.
    ''' ArmarCondicion runs first so the condition fields reflect the current inputs rather than
    ''' those of the previous click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() Then
            ArmarCondicion()
            infComisionVendedor()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub

    ''' <summary>
    ''' Builds three parallel filters, one each for entries (alias CI), sales (V) and returns (D).
    ''' Branch and seller clauses are identical in all three; only the date column differs. For each
    ''' pair, both bounds set gives a closed range, one set gives an open bound, and neither set
    ''' adds nothing. Codes are compared as quoted strings, with single quotes doubled so the
    ''' literal stays intact.
    ''' </summary>
    Private Sub ArmarCondicion()

        condicionesIngreso = ""
        condicionesVenta = ""
        condicionesDevolucion = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Example: TextBox1 = "001" and TextBox2 = "005" give "AND S.NUMSUCURSAL >= '001' AND
            ' S.NUMSUCURSAL <= '005' "; with TextBox2 empty, the next block adds only the >= part.
            condicionesIngreso = condicionesIngreso + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
            condicionesVenta = condicionesVenta + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
            condicionesDevolucion = condicionesDevolucion + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesIngreso = condicionesIngreso + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' "
            condicionesVenta = condicionesVenta + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' "
            condicionesDevolucion = condicionesDevolucion + "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesIngreso = condicionesIngreso + "AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
            condicionesVenta = condicionesVenta + "AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
            condicionesDevolucion = condicionesDevolucion + "AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If

        ' All fragments assume alias S for branch and VE for seller in every query they are
        ' appended to.
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesVenta = condicionesVenta + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
            condicionesIngreso = condicionesIngreso + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
            condicionesDevolucion = condicionesDevolucion + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condicionesVenta = condicionesVenta + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' "
            condicionesIngreso = condicionesIngreso + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' "
            condicionesDevolucion = condicionesDevolucion + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesVenta = condicionesVenta + "AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
            condicionesIngreso = condicionesIngreso + "AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
            condicionesDevolucion = condicionesDevolucion + "AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
        End If

        'Movimiento
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' FechaCadena is inserted as-is inside CAST(... AS DATETIME), so its format must be
            ' one the database parses; BETWEEN includes both end dates.
            condicionesIngreso = condicionesIngreso + "AND CI.FECINGRESO BETWEEN CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
            condicionesVenta = condicionesVenta + "AND V.FECHAVENTA BETWEEN CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
            condicionesDevolucion = condicionesDevolucion + "AND D.FECHADEVOLUCION BETWEEN CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesIngreso = condicionesIngreso + "AND CI.FECINGRESO >= CAST('" + Fecha1.FechaCadena + "'AS DATETIME) "
            condicionesVenta = condicionesVenta + "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "'AS DATETIME) "
            condicionesDevolucion = condicionesDevolucion + "AND D.FECHADEVOLUCION >= CAST('" + Fecha1.FechaCadena + "'AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesIngreso = condicionesIngreso + "AND CI.FECINGRESO <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
            condicionesVenta = condicionesVenta + "AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
            condicionesDevolucion = condicionesDevolucion + "AND D.FECHADEVOLUCION <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' Returns False when a lower bound is greater than its upper bound, after showing a popup and
    ''' moving focus to the upper box; otherwise it returns True.
    ''' </summary>
    Public Function Validaciones() As Boolean

        'Sucursal
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Compares the branch codes as strings, matching the quoted comparison in
            ' ArmarCondicion, so ordering follows characters rather than numbers: "10" sorts
            ' before "9".
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        'Fechas
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The check runs only when both FechaCadena values are set, but it parses each
            ' control's Text with CDate, which follows the current culture.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fills Label20 with the description of the typed lower seller number and passes any returned
    ''' message to Mensaje.
    ''' </summary>
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label20, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo))

    End Sub

    ''' <summary>
    ''' Same as the lower seller bound, but fills Label32.
    ''' </summary>
    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label32, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo))

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Seller lookup mirroring the branch boxes: '*' picks from VENDEDOR, rebinds the box to the
    ''' chosen code and fills Label20; Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 42 Then

            Dim DS As New DataSet
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 2)
            Me.TextBox5.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()
            DS = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))

            Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label20.Text = "0" Then Me.Label20.Text = ""
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter here moves to cmdMostrar, so pressing Enter through every input ends on the show
    ''' button; '*' fills Label32.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If KeyAscii = 42 Then

            Dim DS As New DataSet
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 2)
            Me.TextBox6.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()
            DS = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))

            Me.Label32.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, Principal.EmpCodigo)
            If Me.Label32.Text = "0" Then Me.Label32.Text = ""
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Empty handlers: text changes in Fecha2 and TextBox5 trigger no action.
    ''' </summary>
    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace
