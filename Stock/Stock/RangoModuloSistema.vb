' Implements a report form where the user enters a from/to range of system numbers, checks it and
' builds a filter on S.NUMSISTEMAS before calling InformeModuloSistema. Load runs AsignarEventos,
' Limpiar, texto and then Configuraciones, so the saved window state and gradient colours from
' ElriVo.xml override the defaults last. Closing writes them back to the same file. In either box,
' Enter moves focus forward and '*' opens a lookup that fills the box and its description label
' through campo_clave_tablas. Esc in any styled control closes the form.
Imports System.Drawing.Drawing2D

Namespace stock
Partial Public Class RangoModuloSistema
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shadowed inside Buscar_tabla by a local of the same name, so the lookup there works on its
    ''' own instance.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Filter text rebuilt from empty on each Mostrar click by ArmarCondicion.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Holds the key picked in the lookup dialog, or "0" when nothing was chosen. Because it is a
    ''' String, assigning 0 stores "0".
    ''' </summary>
    Private campo_clave_tablas As String
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As DataSet = New DataSet
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True


    ''' <summary>
    ''' Stores the colours by name so Configuraciones can read them back with Funcion.AColor. Color1
    ''' and Color2 are only filled here, and Closing writes them to the file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As _
        System.EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Calling the base method is skipped, so the gradient is the only background drawn.
        Dim b As Brush
        Try
            ' A zero-sized client rectangle makes the LinearGradientBrush constructor throw. The
            ' empty Catch then skips painting for that pass instead of failing.
            b = New LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the constructor threw, so it is only disposed if it was
            ' created.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    Private Sub RangoModuloSistema_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repaints the whole form so the gradient stretches to the new client size.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Only "add" nodes under configuration/Usuario
    ''' count, matched on their exact key. A value of "1" maximises the form and any other value
    ''' restores it to normal.
    ''' </summary>
    Sub Configuraciones()
        ' The settings file must sit next to the running assembly. A missing file or missing
        ' configuration/Usuario element makes Load or the loop throw.
        Dim Ensamblado As Reflection.Assembly = _
           System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim RutaEXE As String = Ruta
        RutaEXE = System.IO.Path.GetDirectoryName(Ruta)
        Dim Archivo As New System.IO.FileInfo(RutaEXE & "\ElriVo.xml")
        Dim Doc As New Xml.XmlDocument
        Doc.Load(Archivo.FullName)
        Dim Nodo As Xml.XmlNode
        For Each Nodo In Doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoModuloSistema" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub RangoModuloSistema_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reopens the same file read by Configuraciones and updates only "add" nodes that already
        ' exist. No keys are added, and the document is saved even if nothing matched.
        Dim Ensamblado As Reflection.Assembly = _
           System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim RutaEXE As String = Ruta
        RutaEXE = System.IO.Path.GetDirectoryName(Ruta)
        Dim Archivo As New System.IO.FileInfo(RutaEXE & "\ElriVo.xml")
        Dim Doc As New Xml.XmlDocument
        Doc.Load(Archivo.FullName)
        Dim Nodo As Xml.XmlNode
        For Each Nodo In Doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoModuloSistema" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0".
                    ' Configuraciones then reopens it as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "RangoModuloSistemaColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Doc.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl, with no recursion into containers. It matches
    ''' the exact runtime type name, so a derived control with another class name is left unstyled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim FuncionAsignarEvento As New Funcion.Funcion
        ' Each base size gets 0.25 points added, so a TAMANO1 of 8 becomes an 8.25 pt font.
        Dim Tamano1 As Single = _
          CType(CType(Principal.TAMANO1, System.Double) + 0.25, Single)
        Dim Tamano2 As Single = _
          CType(CType(Principal.TAMANO2, System.Double) + 0.25, Single)
        Dim Tamano3 As Single = _
          CType(CType(Principal.TAMANO3, System.Double) + 0.25, Single)
        Dim Tamano4 As Single = _
          CType(CType(Principal.TAMANO4, System.Double) + 0.25, Single)



        For Each c As Control In elControl.Controls
            If c.GetType().Name = "TextBox" Or c.GetType().Name = "RadioButton" Or c.GetType().Name = "TxtConta" Or c.GetType().Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", Tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Splits the stored colour into red, green and blue through Funcion helpers. Each
                ' part is cast to Byte, so a part outside 0 to 255 throws.
                c.ForeColor = Color.FromArgb(CType(FuncionAsignarEvento.ColorRed(Principal.CONCOLOR1), Byte), CType(FuncionAsignarEvento.ColorGreen(Principal.CONCOLOR1), Byte), CType(FuncionAsignarEvento.ColorBlue(Principal.CONCOLOR1), Byte))

            End If
            If c.GetType().Name = "Label" Or c.GetType().Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", Tamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(FuncionAsignarEvento.ColorRed(Principal.CONCOLOR2), Byte), CType(FuncionAsignarEvento.ColorGreen(Principal.CONCOLOR2), Byte), CType(FuncionAsignarEvento.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            If c.GetType().Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", Tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(FuncionAsignarEvento.ColorRed(Principal.CONCOLOR4), Byte), CType(FuncionAsignarEvento.ColorGreen(Principal.CONCOLOR4), Byte), CType(FuncionAsignarEvento.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            If c.GetType().Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", Tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(FuncionAsignarEvento.ColorRed(Principal.CONCOLOR3), Byte), CType(FuncionAsignarEvento.ColorGreen(Principal.CONCOLOR3), Byte), CType(FuncionAsignarEvento.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
            ' Every direct child gets Salir, whatever its type, so Esc closes the form from any of
            ' them. TextBox1 and TextBox2 also keep their own KeyPress handlers, and both handlers
            ' run.
            AddHandler c.KeyPress, AddressOf Salir
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        ' Character 27 is Esc.
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The value "0" means no message, so callers can pass a Funcion result straight through. Any
    ''' other text is shown in the auto-showing, auto-hiding popup.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)


        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True

        End If

    End Sub
    ''' <summary>
    ''' Resets both range boxes and their description labels, clears any picked key, and puts focus
    ''' back on the first box.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label4.Text = ""
        Me.Label5.Text = ""
        Me.TextBox1.Focus()
        campo_clave_tablas = 0
    End Sub
    Sub texto()
        Me.Label1.Text = "Desde Sistema"
        Me.Label2.Text = "Hasta Sistema"
        Me.cmdMostrar.Text = "&Mostrar"
        ' Sets the Spanish captions and tooltips at load. The & marks Alt+M and Alt+L as the
        ' access keys.
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        Me.TextBox1.Focus()
    End Sub
    Private Sub RangoModuloSistema_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The report runs only when the range passes Validaciones, and the condition is rebuilt
        ' just before it.
        If Validaciones() Then
            Call ArmarCondicion()
            Call InformeModuloSistema()
        End If

    End Sub

    Private Sub ArmarCondicion()

        Me.condiciones = ""

        ' The final 10 and 0 are passed through to armar_condiciones_informe unchanged.
        Me.condiciones = sentFuncion.armar_condiciones_informe(Me.condiciones, "S.NUMSISTEMAS", Me.TextBox1, Me.TextBox2, 10, 0)

    End Sub
    ''' <summary>
    ''' An empty box on either side skips all checks and returns True, leaving an open-ended range
    ''' to the condition builder.
    ''' </summary>
    Function Validaciones() As Boolean
        If Me.TextBox1.Text.Trim.Length <> 0 And _
            Me.TextBox2.Text.Trim.Length <> 0 Then
            ' Text comparison is used only when neither box is numeric. For example, "B" to "A"
            ' fails.
            If Not IsNumeric(Me.TextBox1.Text) And Not IsNumeric(Me.TextBox2.Text) Then
                If Me.TextBox1.Text > Me.TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                    Return False
                End If
            Else
                ' When at least one box is numeric, the values are compared with Val. So "10" to
                ' "9" fails, because 10 > 9, even though "10" sorts before "9" as text. Val reads
                ' a non-numeric entry as 0.
                If Val(Me.TextBox1.Text) > Val(Me.TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    Me.TextBox2.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    Sub Buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim buscarcod As New stock.BuscarCodigo
    Dim sentFuncion As New Funcion.Funcion
    ' Cleared first so a cancelled dialog leaves "0" rather than an earlier pick.
    campo_clave_tablas = 0

    ' These project-level values are set before ShowDialog so the lookup dialog has the column and
    ' table names in place when it opens.
    CodigoBus = nombre_campo_codigo
      NumCodigoBus = nombre_campo_numcodigo
      DescripcionBus = nombre_campo_descripcion

        NombretablaBus = nombre_tabla
        buscarcod.Text = nombre_tabla
        buscarcod.ShowDialog()
        If buscarcod.DialogResult = DialogResult.OK Then
            Dim buscarcod1 As parametros
            buscarcod1 = buscarcod.ResultadoBusqueda
            ' Only an OK result copies the chosen code from the dialog's ResultadoBusqueda.
            campo_clave_tablas = buscarcod1.CodBuscar
      End If
      buscarcod.Dispose()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)

        ' Enter (13) moves focus on to the "to" box.
        If tecla = 13 Then
            Me.TextBox2.Focus()
        End If
        ' '*' (42) opens the SISTEMAS lookup instead of being typed. e.Handled below keeps the
        ' character out of the box.
        If tecla = 42 Then
            Dim DsRecorrer As New DataSet
            Buscar_tabla("SISTEMAS", "RTRIM(DESSISTEMAS)", "CODSISTEMAS", "NUMSISTEMAS", 2)
            ' Earlier bindings are cleared first because adding a second binding to the same Text
            ' property throws.
            Me.TextBox1.DataBindings.Clear()
            DsRecorrer.Dispose()
            DsRecorrer.Clear()
            ' Fetches the row for the picked key and binds the box to its NUMCODIGO column, so the
            ' box shows that system's number.
            DsRecorrer = sentFuncion.DsRecorrerTabla("NUMSISTEMAS", "SISTEMAS", "CODSISTEMAS", campo_clave_tablas, EmpCodigo)
            Me.TextBox1.DataBindings.Add(New Binding("Text", DsRecorrer, "Table.NUMCODIGO"))
            Me.Label4.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSISTEMAS)", "SISTEMAS", "CODSISTEMAS", campo_clave_tablas, EmpCodigo)
            ' Descripcion_Tabla yields "0" when nothing matches, for example after a cancelled
            ' lookup, so the label is blanked.
            If Me.Label4.Text = "0" Then
                Me.Label4.Text = ""
            End If
            e.Handled = True
        End If
        ' A NUL character is swallowed.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Me.cmdMostrar.Focus()
        End If
        ' Same flow as TextBox1's '*' lookup, but it fills TextBox2 and Label5. Enter here moves
        ' focus to the Mostrar button instead.
        If tecla = 42 Then
            Dim DsRecorrer1 As New DataSet
            Buscar_tabla("SISTEMAS", "RTRIM(DESSISTEMAS)", "CODSISTEMAS", "NUMSISTEMAS", 2)
            Me.TextBox2.DataBindings.Clear()
            DsRecorrer1.Dispose()
            DsRecorrer1.Clear()
            DsRecorrer1 = sentFuncion.DsRecorrerTabla("NUMSISTEMAS", "SISTEMAS", "CODSISTEMAS", campo_clave_tablas, EmpCodigo)
            Me.TextBox2.DataBindings.Add(New Binding("Text", DsRecorrer1, "Table.NUMCODIGO"))
            Me.Label5.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSISTEMAS)", "SISTEMAS", "CODSISTEMAS", campo_clave_tablas, EmpCodigo)
            If Me.Label5.Text = "0" Then
                Me.Label5.Text = ""
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down both toggle focus to the other box, since there are only two fields.
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Fills Label4 with the description for the typed number and pops up any message returned.
        ' Then it rechecks the range against TextBox2, and a "0" from either call shows nothing.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Me.Label4, "NUMSISTEMAS", "SISTEMAS", "RTRIM(DESSISTEMAS)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Mirrors TextBox1_Validated for the "to" box and Label5. The range check always gets the
        ' boxes in from/to order.
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox2, Me.Label5, "NUMSISTEMAS", "SISTEMAS", "RTRIM(DESSISTEMAS)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))

    End Sub
End Class
End Namespace
