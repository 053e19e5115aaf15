' Builds a date-range filter for a sales report, with a form whose background is painted as a
' diagonal gradient between two colour pickers. On load, it styles and wires the controls, resets
' both dates to today, sets the labels and reads the window state and colours from ElriVo.xml; on
' closing, it writes them back. Pressing Mostrar runs Validaciones, then ArmarCondicion, which
' leaves its filter in condicionesVenta, and then infDescuento. The Color1 and Color2 fields carry
' the picker colours from ColorChanged to the save on closing.
Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace stock
Partial Public Class RangoPlanillaMensualDescuentoOf
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condicionesIngreso, condicionesVenta As String
    Dim Color1, Color2 As String
    Dim canDecimales As Integer

    ''' <summary>
    ''' Repaints at once so the gradient shows the new colour, and records each picker's colour by
    ''' name for the save in _Closing.
    ''' </summary>
    Private Sub ColorChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged
        Me.Refresh()
        ' Colours are kept by name because they are written back to the settings file on closing
        ' and rebuilt from that name on the next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a top-left to bottom-right gradient over the whole
    ''' client area. The brush is disposed in Finally on every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
      ByVal e As PaintEventArgs)
        Dim LG As Brush
        Try
            LG = New LinearGradientBrush( _
              Me.ClientRectangle, _
              TopLeftColor.Color, _
              BottomRightColor.Color, _
              LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LG, Me.ClientRectangle)
        Catch
            'do nothing 
        Finally
            If (LG IsNot Nothing) Then
                LG.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched to the client size, so any resize needs a full repaint to spread
    ''' it again.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario in ElriVo.xml, in the assembly's
    ''' folder. The key equal to Me.Name sets the window state: "1" maximises and any other value
    ''' gives Normal. The keys Me.Name &amp; "Color1" and "Color2" restore the gradient colours.
    ''' Me.Name is "RangoPlanillaMensualDescuento" from the designer, not the class name, so
    ''' renaming it orphans the stored keys. A missing file, section or "key" attribute raises an
    ''' exception.
    ''' </summary>
    Sub Configuraciones()
        Dim Ruta As String
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Ruta = asm.Location
        Dim Archivos As FileInfo
        Dim DirAcceso As String
        DirAcceso = IO.Path.GetDirectoryName(Ruta)
        Archivos = New FileInfo(DirAcceso & "\ElriVo.xml")
        Dim xml As XmlDocument = New XmlDocument()
        xml.Load(Archivos.FullName)
        For Each nd As XmlNode In xml.Item("configuration").Item("Usuario")
            If nd.Name = "add" Then
                If nd.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nd.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nd.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nd.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

#Region "FORMULARIO"
    ''' <summary>
    ''' Mirrors Configuraciones: it only overwrites the value attributes of keys already in the file
    ''' and never adds nodes, so a key absent from ElriVo.xml is not saved. A maximised window
    ''' stores "1"; Normal or Minimized both store "0".
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ruta As String
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Ruta = asm.Location
        Dim Archivos As FileInfo
        Dim DirAcceso As String
        DirAcceso = IO.Path.GetDirectoryName(Ruta)
        Archivos = New FileInfo(DirAcceso & "\ElriVo.xml")
        Dim xml As XmlDocument = New XmlDocument()
        xml.Load(Archivos.FullName)
        For Each nd As XmlNode In xml.Item("configuration").Item("Usuario")
            If nd.Name = "add" Then
                If nd.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nd.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nd.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nd.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nd.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the same file that was loaded, keeping every other entry unchanged.
        xml.Save(Archivos.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, because nested controls inside a GroupBox are
    ''' not visited. Matching uses the exact runtime type name, so a subclass with a different name
    ''' gets no font or colour.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoFuente1, TamanoFuente2, TamanoFuente3, TamanoFuente4 As Single
        ' Each size is its base value plus a quarter point; for example, a base of 8 gives an 8.25
        ' pt font.
        TamanoFuente1 = TAMANO1 + 0.25
        TamanoFuente2 = TAMANO2 + 0.25
        TamanoFuente3 = TAMANO3 + 0.25
        TamanoFuente4 = TAMANO4 + 0.25

        ' The Escape handler is hooked on the control itself and on each direct child, so Escape
        ' closes the form wherever focus is among those controls.
        AddHandler elControl.KeyPress, AddressOf Me.Salir
        For Each ctrl As System.Windows.Forms.Control In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Me.Salir
            ' TextBox, RadioButton, TxtConta and ComboBox share the first font size and the
            ' CONCOLOR1 colour. Each later If can restyle a control again, and the last matching
            ' test wins.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or _
            ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente1, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name() = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente2, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente1, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente3, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
            If ctrl.GetType.Name = "TxtMoneda" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente3, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
            If ctrl.GetType.Name = "Combobox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoFuente3, System.Drawing.FontStyle.Regular, _
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Closes the form on character code 27, which is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A message of "0" is treated as nothing to report and shows no popup. Any other text appears
    ''' in the auto-showing, auto-hiding WinPopup1.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
        Else
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Both dates start as today's short date, so a report run without editing them covers a single
    ''' day.
    ''' </summary>
    Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Focus()
    End Sub

    Sub texto()
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Publishes the table and field names through shared variables before opening BuscarCodigo,
    ''' which reads them. Campo_clave_tablas is reset to 0 first, so a cancelled or closed search
    ''' leaves 0 rather than an earlier result.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim frmB As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        frmB.Text = nombre_tabla
        frmB.ShowDialog()
        If frmB.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim xx As parametros
            xx = frmB.ResultadoBusqueda
            ' Only an OK result copies the chosen code out of the dialog's ResultadoBusqueda.
            Campo_clave_tablas = xx.CodBuscar
        End If
        frmB.Dispose()
    End Sub

    ''' <summary>
    ''' Enter (13) moves on to Fecha2, and '*' (42) shows the date control's current message.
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
    ''' Enter moves focus to the Mostrar button, and '*' shows Fecha2's message.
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
    ''' Up and Down arrows step between the date fields and the Mostrar button.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                Fecha1.Focus()
            Case Is = Keys.Down
                cmdMostrar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' After the field loses focus, any message the date control holds is shown unless it is "0".
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The filter is rebuilt on every click, after validation passes, so the report always uses the
    ''' dates currently on screen.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infDescuento()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Rebuilds condicionesVenta from scratch as a fragment that begins with AND, so it can be
    ''' appended after other conditions. With both dates it gives "AND V.FECHAVENTA BETWEEN
    ''' CAST('&lt;desde&gt;' AS DATETIME) AND CAST('&lt;hasta&gt;' AS DATETIME) ". With only one
    ''' date it gives an open-ended &gt;= or &lt;= test, and with neither it stays empty, so no date
    ''' filter applies.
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
    ''' Rejects a range only when both dates are filled and the start is later than the end. It then
    ''' reports the error and puts focus on Fecha2. An open-ended range or equal dates pass.
    ''' </summary>
    Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Compares the controls' Text through CDate rather than FechaCadena; text that CDate
            ' cannot parse raises an InvalidCastException here.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Up from Fecha1 jumps to the Limpiar button and Down goes to Fecha2, completing the keyboard
    ''' loop with Fecha2's handler.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Is = Keys.Up
                cmdLimpiar.Focus()
            Case Is = Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

End Class
End Namespace
