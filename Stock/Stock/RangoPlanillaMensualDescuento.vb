' A Windows Forms dialog that takes a "from" and "to" date and, through Mostrar, builds an SQL
' date filter on V.FECHAVENTA and then calls infDescuento. Load runs AsignarEventos, Limpiar,
' texto and Configuraciones in that order. The background is a diagonal gradient between the two
' colour pickers. Window state and both colours are read from ElriVo.xml on load and written back
' on close. Validaciones must pass before ArmarCondicion fills condicionesVenta, which
' infDescuento then uses.
Imports SentInformes

Namespace stock
Partial Public Class RangoPlanillaMensualDescuento
    Inherits System.Windows.Forms.Form

    Private SentInformes As New Informes
    Dim sentFuncion As New Funcion.Funcion
    Private condicionesIngreso As String
    ''' <summary>
    ''' Filter text rebuilt on each Mostrar click. Every fragment starts with "AND", so it can only
    ''' follow an existing WHERE condition. It is empty when both dates are blank.
    ''' </summary>
    Private condicionesVenta As String
    ''' <summary>
    ''' Colour names set only in ColorChanged; _Closing writes them back to the XML under the
    ''' Color1/Color2 keys.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground redraws the gradient with the newly picked colours.
        Refresh()
        ' Stores each colour's Name as text, the form in which Configuraciones reads it back with
        ' Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient running from the top-left colour to the
    ''' bottom-right one. The base method is not called, so the default background is never drawn.
    ''' The empty Catch skips painting when the brush can't be built, for example when the client
    ''' rectangle has zero width or height while minimised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As  _
        System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, _
                TopLeftColor.Color, _
                BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' br stays Nothing if the brush constructor threw, so the check avoids disposing
            ' nothing.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to the client rectangle, so any resize needs a full repaint.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, "add" entries
    ''' keyed by the form name give the window state ("1" means maximized, anything else normal).
    ''' Entries keyed by the name plus "Color1"/"Color2" give the picker colours by colour name. A
    ''' missing file or section throws.
    ''' </summary>
    Public Sub Configuraciones()
        ' The settings file sits in the same folder as the executing assembly, under the fixed
        ' name ElriVo.xml.
        Dim a As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim strRes As String = a.Location
        strRes = IO.Path.GetDirectoryName(strRes)
        Dim fi As New IO.FileInfo(strRes & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(fi.FullName)

        ' Each "add" entry must have both key and value attributes, or GetNamedItem returns
        ' Nothing and reading Value throws. For a form named X, only keys "X", "XColor1" and
        ' "XColor2" have any effect.
        For Each nodo As Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same keys back into ElriVo.xml. Only existing entries are updated; missing keys
    ''' are never added. The whole file is saved even if nothing matched.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Resolves the same file path as Configuraciones, so both read and write one file.
        Dim a As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim strRes As String = a.Location
        strRes = IO.Path.GetDirectoryName(strRes)
        Dim fi As New IO.FileInfo(strRes & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(fi.FullName)

        For Each nodo As Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized is stored as "1". Minimized and Normal both become "0" and
                    ' reopen as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value() = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value() = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value() = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value() = Color2
                End If
            End If
        Next

        xmlDoc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Hooks Salir to the KeyPress of the form and of its direct children only; controls nested
    ''' inside a GroupBox or panel get neither the handler nor the styling. Font size is the
    ''' matching TAMANO value plus 0.25 point. Colours are split into red, green and blue by the
    ''' Funcion helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcion As New Funcion.Funcion
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25
        AddHandler elControl.KeyPress, AddressOf Salir
        For Each c As Control In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir
            ' Matching is by exact runtime type name, so a subclass with a different class name
            ' keeps its own font and colour.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                c.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, 0)
                c.ForeColor = Color.FromArgb(funcion.ColorRed(Principal.CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, 0)
                c.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                c.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
            If c.GetType.Name = "TxtMoneda" Then
                c.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                c.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
            If c.GetType.Name = "Combobox" Then
                c.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, 0)
                c.ForeColor = Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Escape (27) from any hooked control closes the form, which runs _Closing and saves the
    ''' settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Call Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A field's Mensaje of "0" means there is nothing to show. Any other text is shown in
    ''' WinPopup1, which appears automatically and then fades away.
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
    ''' Both dates default to today, so pressing Mostrar right away filters a single day.
    ''' </summary>
    Public Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Focus()
    End Sub

    Public Sub texto()
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"

        ' The "&" makes the next letter an access key, so Alt+M and Alt+L trigger the buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so saved window state and colours override anything set earlier
    ''' in Load.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Fills the shared search fields and then shows BuscarCodigo modally. Campo_clave_tablas is
    ''' reset to 0 first, so a cancelled search leaves 0. On OK it holds the CodBuscar of the chosen
    ''' row.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim buscar As New BuscarCodigo
        Dim fu As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = buscar.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to Fecha2; "*" (42) shows the field's Mensaje text.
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
    ''' With Fecha1_KeyDown, Up and Down walk the chain cmdLimpiar, Fecha1, Fecha2, cmdMostrar.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                cmdMostrar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the field's message, if any, each time focus leaves a date that passed validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The filter is built and the report run only when the date order is valid.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            Call ArmarCondicion()
            Call infDescuento()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The three cases exclude one another, so at most one fragment is added. With only Fecha1 set,
    ''' the result is "AND V.FECHAVENTA &gt;= CAST('&lt;Fecha1&gt;'AS DATETIME) ". BETWEEN includes
    ''' both end dates.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesVenta = ""
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesVenta = condicionesVenta & "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesVenta = condicionesVenta & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesVenta = condicionesVenta & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' The check applies only when both dates are filled; an open-ended range always passes. Equal
    ''' dates pass. With Fecha1 later than Fecha2, a message is shown, focus goes to Fecha2 and the
    ''' result is False.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Up from Fecha1 goes back to cmdLimpiar; Down goes on to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdLimpiar.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

End Class
End Namespace
