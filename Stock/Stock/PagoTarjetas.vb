' Drives a report-filter form for card payments: the user enters a branch number in TextBox1 and a
' payment date in Fecha1, and cmdMostrar turns them into an SQL condition fragment held in
' Condiciones before calling infPagoTarjetas. Load styles the form's direct child controls, hooks
' Escape to close, clears the inputs, sets captions and tooltips, and finally applies the window
' state and gradient colours saved in an XML file beside the assembly. On closing, the same file
' is reopened and the current window state and the colour names held in Color1 and Color2 are
' written back. Typing * in the branch box opens a lookup dialog whose chosen key, passed through
' Campo_clave_tablas, fills the branch number and its description in Label18. Enter and the arrow
' keys move focus among the two inputs and cmdMostrar.
Imports System.IO
Imports System.Xml

Namespace stock
Partial Public Class PagoTarjetas
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    Private condicionesCobranza As String
    Private condicionesPendiente As String
    Private condicionesContado As String
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion1 on every cmdMostrar click, so it reflects only the
    ''' inputs at the moment of the click, never earlier searches.
    ''' </summary>
    Private Condiciones As String
    ''' <summary>
    ''' Hold colour names rather than Color values, because _Closing writes them into the XML file
    ''' as text.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private canDecimales As Integer
    ''' <summary>
    ''' Reset to 0 by Limpiar; the Clear button therefore returns it to its starting value along
    ''' with the inputs.
    ''' </summary>
    Private TInforme As Integer

    ''' <summary>
    ''' Color1 and Color2 are set only here, so _Closing writes back the names captured at the last
    ''' colour change. Configuraciones reads them with AColor, which also reads a custom colour's hex name.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' ForwardDiagonal blends from TopLeftColor at the top-left corner to BottomRightColor at
        ' the bottom-right, and Using disposes the brush after each paint.
        Using b As System.Drawing.Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            Try
                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            Catch

            End Try
        End Using
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed over ClientRectangle, so any size change needs a full repaint
        ' or the old gradient would be left stretched or clipped.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, a form named
    ''' PagoTarjetas uses the keys "PagoTarjetas" (value "1" means maximized, anything else normal),
    ''' "PagoTarjetasColor1" and "PagoTarjetasColor2". A missing file throws from Load.
    ''' </summary>
    Public Sub Configuraciones()
        Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim szFullPath As String = oAssembly.Location
        Dim szFolder As String = szFullPath
        szFolder = System.IO.Path.GetDirectoryName(szFullPath)
        ' The file is located next to the executing assembly, not in the working directory, so the
        ' form finds the same file however it was started.
        Dim fi As FileInfo = New FileInfo(szFolder + "\ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(fi.FullName)
        ' A missing configuration or Usuario element makes Item return Nothing and the loop
        ' throws; each add node also needs key and value attributes, or GetNamedItem returns
        ' Nothing and the read throws.
        For Each m As XmlNode In xml.Item("configuration").Item("Usuario")
            If m.Name = "add" Then
                ' Keys are matched against Me.Name, so renaming the form changes which keys it
                ' reads and writes.
                If (m.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If m.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (m.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(m.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (m.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(m.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim szFullPath As String = oAssembly.Location
        Dim szFolder As String = szFullPath
        szFolder = System.IO.Path.GetDirectoryName(szFullPath)
        Dim fi As IO.FileInfo = New IO.FileInfo(szFolder + "\ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(fi.FullName)
        ' Only add nodes whose keys already exist are updated; no missing key is ever created, so
        ' a file without the colour keys keeps lacking them.
        For Each m As XmlNode In xml.Item("configuration").Item("Usuario")
            If m.Name = "add" Then
                If (m.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Any state other than Maximized, including Minimized, is stored as "0"
                        ' and restored as Normal by Configuraciones.
                        m.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        m.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (m.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    m.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (m.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    m.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Save overwrites the whole file in place, so every other entry under configuration is
        ' written back exactly as it was loaded.
        xml.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Styling depends on the exact runtime type name, so a control subclass with another name gets
    ''' no font or colour here, though it still gets the Escape handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        ' Each size is the configured value plus a quarter point; for example a TAMANO1 of 8 gives
        ' 8.25 pt.
        Dim l1 As Single = (Principal.TAMANO1 + 0.25)
        Dim l2 As Single = (Principal.TAMANO2 + 0.25)
        Dim l3 As Single = (Principal.TAMANO3 + 0.25)
        Dim l4 As Single = (Principal.TAMANO4 + 0.25)

        AddHandler elControl.KeyPress, AddressOf Salir
        ' Only direct children are visited, not their own children, so controls placed inside a
        ' GroupBox or panel are neither styled nor given the Escape handler.
        For Each ctrl As Control In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir

            If ctrl.GetType().Name = "TextBox" Or ctrl.GetType().Name = "RadioButton" Or ctrl.GetType().Name = "TxtConta" Or ctrl.GetType().Name = "ComboBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", l1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each component returned by ColorRed, ColorGreen or ColorBlue goes through CType
                ' to Byte, so a value outside 0 to 255 throws an OverflowException here.
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR1), Byte), Integer))
            End If
            If ctrl.GetType().Name = "Label" Or ctrl.GetType().Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", l2, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR2), Byte), Integer))
            End If
            If ctrl.GetType().Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", l1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR4), Byte), Integer))
            End If
            If ctrl.GetType().Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", l3, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte), Integer))
            End If
            If ctrl.GetType().Name = "TxtMoneda" Then
                ctrl.Font = New Font("Microsoft Sans Serif", l3, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte), Integer))
            End If
            If ctrl.GetType().Name = "Combobox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", l3, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Attached to the form and its direct children by AsignarEventos; key code 27 is Escape, which
    ''' closes the form and so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim lKeyAscii As Short = Asc(e.KeyChar)
        If lKeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' A value of "0" means no message, so the popup is configured only for any other text.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        'configuracion del Winpopup Pantalla de presentación
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"      ' titulo        
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar            ' mensaje
            Me.WinPopup1.WinPopupAutoHide = True    ' false- [x] cerrar
            Me.WinPopup1.WinPopupGosthSpeed = 25    ' velocidad fantasma
            Me.WinPopup1.WinPopupAutoShow = True    ' apertura automatica
            Me.WinPopup1.WinPopupGosth = True       ' activar modo fantasma
        End If
    End Sub
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.Label18.Text = ""
        Me.Fecha1.ResetText()
        ' ResetText is followed by setting today's short date, so a cleared form still filters on
        ' the current date.
        Fecha1.Text = Now.ToShortDateString
        Me.RadioButton2.Checked = True
        TInforme = 0
        Me.TextBox1.Focus()
    End Sub
    Public Sub texto()
        Me.Label1.Text = "Sucursal"
        Me.Label3.Text = "Fecha Pago"

        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"

        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Configuraciones runs last so the saved window state and colours override anything
        ' applied earlier; AsignarEventos runs first so later steps see styled controls.
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    Public Sub buscar_tabla(ByVal nombre_tabla As String, _
                       ByVal nombre_campo_descripcion As String, _
                       ByVal nombre_campo_codigo As String, _
                       ByVal nombre_campo_numcodigo As String, _
                       Optional ByVal ordenbusqueda As Long = 0)
        ' ordenbusqueda 1 = Numcodigo, 2 = Codigo, 0 = descripcion
        Dim formbuscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Zeroed before the dialog opens, so a cancelled search leaves 0 rather than the key of an
        ' earlier search.
        Campo_clave_tablas = 0
        ' These shared search settings are assigned before ShowDialog, so they are already in
        ' place while the dialog runs.
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        formbuscar.Text = nombre_tabla
        formbuscar.ShowDialog()
        If formbuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim dato_envuelto As parametros
            dato_envuelto = formbuscar.ResultadoBusqueda
            Campo_clave_tablas = dato_envuelto.CodBuscar
        End If
        formbuscar.Dispose()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim lKeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the date field, following the same order as the arrow-key handlers.
        If lKeyAscii = 13 Then Me.Fecha1.Focus()
        ' Key 42 is the asterisk, which opens the branch lookup instead of being typed; e.Handled
        ' keeps it out of the text.
        If lKeyAscii = 42 Then
            Dim dssucursal As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Existing bindings are cleared first because adding a second Text binding to the same
            ' control would throw.
            Me.TextBox1.DataBindings.Clear()
            dssucursal.Dispose()
            dssucursal.Clear()
            ' The data set is looked up by the key chosen in the dialog and company EmpCodigo; its
            ' NUMCODIGO column then becomes the text box value.
            dssucursal = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            Me.TextBox1.DataBindings.Add(New Binding("Text", dssucursal, "Table.NUMCODIGO"))
            Me.Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' Descripcion_Tabla yields "0" when there is nothing to show, such as after a
            ' cancelled search, and that is shown as an empty label.
            If Me.Label18.Text = "0" Then Me.Label18.Text = ""
            e.Handled = True
        End If
        If lKeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim lKeyAscii As Short = Asc(e.KeyChar)
        If lKeyAscii = 13 Then Me.cmdMostrar.Focus()
        If lKeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' usted define cuales van a ser los controles
        Select Case e.KeyCode
            ' Up and Down form a cycle TextBox1, Fecha1, cmdMostrar, so Up from the first field
            ' wraps to the button.
            Case Keys.Up : Me.cmdMostrar.Focus()
            Case Keys.Down : Me.Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' usted define cuales van a ser los controles
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox1.Focus()
            Case Keys.Down : Me.cmdMostrar.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' descripcion_rango is given the branch box and Label18; its returned text is shown
        ' through Mensaje unless it is "0".
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The condition must be rebuilt after validation and before the report call, so the report
        ' always uses the current inputs.
        If Validaciones() Then
            ArmarCondicion1()
            infPagoTarjetas()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Each fragment starts with AND and ends with two spaces, so fragments can be joined in either
    ''' order and appended after other predicates.
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        '------------------- Condiciones para CODIGO -----------------------
        If Me.TextBox1.Text.Trim.Length <> 0 Then
            ' Quotes are doubled to stay valid SQL literals; for example an entry of " 12 " gives
            ' AND S.NUMSUCURSAL = '12' and 1'2 gives '1''2'.
            Condiciones = Condiciones + "AND S.NUMSUCURSAL = '" + Me.TextBox1.Text.Trim.Replace("'", "''") + "'" + "  "
        End If
        If Me.Fecha1.FechaCadena <> "" Then
            ' The date text is cast to DATETIME on the server, so the match is an exact equality
            ' on FECHAPAGO, not a range.
            Condiciones = Condiciones + "AND PC.FECHAPAGO = CAST('" + Me.Fecha1.FechaCadena.Replace("'", "''") + "' AS DATETIME)" + "  "
        End If
    End Sub
    Public Function Validaciones() As Boolean
        If Me.TextBox1.Text.Trim.Length <> 0 Then
        End If
        If Me.Fecha1.FechaCadena <> "" Then
        End If
        Return True
    End Function
End Class
End Namespace
