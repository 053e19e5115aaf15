' Runs a Windows Forms screen that gathers filters for a stock inventory report by date: branch,
' product, account and date ranges, plus one check box. Loading sets captions, clears the inputs,
' then applies the window state and gradient colours saved in ElriVo.xml beside the assembly, and
' closing writes them back. Key handlers give the fields a fixed Enter and arrow-key focus cycle
' and open a lookup on '*'. Validated handlers fill the description labels and reject unknown
' accounts or dates in a closed stock period. Procesar checks range order, rebuilds the shared
' condicion string of SQL fragments, and opens a new report window fed with it.
Imports System.IO
Imports System.Xml
Imports BD.Seguridad
Namespace Stock
Partial Public Class InfProcesoFechaInventario
    Dim i As Integer
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and read by infInfFechaInventario. It is empty or a
    ''' run of fragments that each start with "AND ", and it is rebuilt from scratch on every
    ''' Procesar click.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Names of the two gradient colours, kept current by ColorChanged and written to ElriVo.xml as
    ''' MadreColor1 and MadreColor2 when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints so the background gradient shows the new colour, then records each colour's Name,
    ''' the form that Configuraciones later turns back into a Color through AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. The base method is not called, so nothing else
    ''' is painted underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim drocha As Brush = Nothing
        Try
            ' The inner Try swallows any drawing error. LinearGradientBrush throws for an empty
            ' rectangle, which a minimized form with a zero-size client area produces. The outer
            ' Finally still disposes the brush if it was created.
            Try
                drocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(drocha, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If drocha IsNot Nothing Then
                drocha.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so any size change needs a full repaint
    ''' or the old gradient would stay partly visible.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Every "add" node under
    ''' configuration/Usuario must have both key and value attributes, because GetNamedItem returns
    ''' Nothing for a missing one. A missing file or missing section throws from Load or from the
    ''' indexers.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MyFile As System.IO.FileInfo
        Dim MyAssembly As System.Reflection.Assembly
        Dim codebase As String
        ' The settings file is found through the executing assembly's own folder, not the working
        ' directory. It resolves to the same path that _Closing saves to.
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        codebase = MyAssembly.Location
        Dim ruta As String = codebase
        ruta = System.IO.Path.GetDirectoryName(codebase)
        MyFile = New FileInfo(ruta & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(MyFile.FullName)
        ' Each "add" node is tested against three keys independently. A node keyed with this
        ' form's Name sets the window state, and the two colour keys set the gradient end points.
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes the form, and any other value gives a
                    ' normal window. _Closing writes "1" or "0" to match.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites ElriVo.xml every time the form closes. Only existing keys are updated and no node
    ''' is ever added, so a key that is missing from the file is not saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim MyFile As System.IO.FileInfo
        Dim MyAssembly As System.Reflection.Assembly
        Dim codebase As String
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        codebase = MyAssembly.Location
        Dim ruta As String = codebase
        ruta = System.IO.Path.GetDirectoryName(codebase)
        MyFile = New FileInfo(ruta & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(MyFile.FullName)
        ' Walks the same configuration/Usuario nodes as Configuraciones and overwrites their
        ' values in place, so the keys read at load are the ones updated here.
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves to the same full path that was loaded, replacing the whole file.
        doc.Save(MyFile.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form on Escape (character code 27). It is attached to the form's KeyPress event
    ''' by Texto rather than by a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter back to empty and both dates to today. The date Validated handlers also
    ''' call it when a date falls in a closed period, so it must not depend on any field's prior
    ''' value.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label26.Text = ""
        Label28.Text = ""
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        Fecha2.ResetText()
        ' The date controls are set through their TextBox Text after ResetText, so each starts
        ' showing today's date in the current short date format.
        CType(Fecha2, System.Windows.Forms.TextBox).Text = Today.ToShortDateString
        Fecha1.ResetText()
        CType(Fecha1, System.Windows.Forms.TextBox).Text = Today.ToShortDateString
        FlatCheckBox1.Checked = False
        ' Focus lands on the first branch field, where the Enter and arrow cycle begins.
        TextBox9.Focus()
    End Sub

    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label30.Text = "Desde Fecha"
        Label41.Text = "Hasta Fecha"
        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' The Escape handler is attached here, so Texto must run only once per form or Salir would
        ' be attached twice.
        AddHandler KeyPress, AddressOf Salir
        ConfiguracionProduccion()
    End Sub

    ''' <summary>
    ''' Order matters. Captions and handlers come first, then the fields are cleared, then
    ''' AsignarEventos runs, and Configuraciones goes last so the saved window state and colours
    ''' override the designer defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Validaciones must pass before the condition is built, and condicion must be rebuilt before
    ''' the report reads it, because the field is shared between calls.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infInfFechaInventario()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are swallowed by setting KeyAscii to 0, which marks the event
    ''' handled. Enter moves on to TextBox10. '*' opens the branch lookup and is then swallowed too,
    ''' so it never reaches the text.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", _
                        "DESSUCURSAL", _
                        "CODSUCURSAL", _
                        "NUMSUCURSAL", _
                        "Buscar Sucursal", _
                        "", "", "", "", "", "", "", "", "", "", "", "", "", _
                        0L, _
                        "100")
                ' Buscar_Tabla returns its choice through the shared Campo_* values, and a key of
                ' "0" means nothing was picked. The box keeps the internal key in Tag and shows
                ' the visible number.
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering and branch lookup as TextBox9, for the upper bound of the branch range. Enter
    ''' moves on to TextBox1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", _
                        "DESSUCURSAL", _
                        "CODSUCURSAL", _
                        "NUMSUCURSAL", _
                        "Buscar Sucursal", _
                        "", "", "", "", "", "", "", "", "", "", "", "", "", _
                        0L, _
                        "100")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the branch boxes, the '*' test here sits outside the StringCadena check, so the
    ''' product lookup opens even if '*' is not an allowed character. The lookup grid adds the
    ''' original-code and entry-date columns.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", _
                                   "DESPRODUCTO", _
                                   "CODPRODUCTO", _
                                   "CODIGOBARRA", _
                                   "Buscar Productos", _
                                   "", _
                                   "", _
                                   "", _
                                   "CODIGOORIGINAL", _
                                   "Código Original", _
                                   "CONVERT(VARCHAR, FECHAINGRESO, 103)", _
                                   "Ingreso", _
                                   "", "", "", "", "", "", _
                                   0L, _
                                   "100")
            ' A non-zero key means a product was chosen. Tag gets the key, the box shows the
            ' barcode and Label2 the description.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TextBox1 for the upper product bound. Enter moves to the first account field.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", _
                                  "DESPRODUCTO", _
                                  "CODPRODUCTO", _
                                  "CODIGOBARRA", _
                                  "Buscar Productos", _
                                  "", _
                                  "", _
                                  "", _
                                  "CODIGOORIGINAL", _
                                  "Código Original", _
                                  "CONVERT(VARCHAR, FECHAINGRESO, 103)", _
                                  "Ingreso", _
                                  "", "", "", "", "", "", _
                                  0L, _
                                  "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last date field jumps straight to the Procesar button, which ends the Enter
    ''' chain. '*' shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The account lookup filters PLANCUENTAS to postable accounts of the company. The value goes
    ''' in through SetText rather than Text, and Enter moves on to TxtConta2.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Not Campo_clave_tablas = 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label26.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same account lookup for the upper bound. Enter wraps focus round to the first date field.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
                If Not Campo_clave_tablas = 0 Then
                    TxtConta2.Tag = Campo_clave_tablas
                    TxtConta2.SetText(Campo_numero_tablas)
                    Label28.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys walk the same cycle as Enter in both directions: Fecha1, Fecha2, TextBox9,
    ''' TextBox10, TextBox1, TextBox2, TxtConta1, TxtConta2, then back to Fecha1. Up from TextBox9
    ''' returns to Fecha2.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Once a typed barcode is accepted, descripcion_rango fills Label2 from PRODUCTOS for the
    ''' company, and any message it returns is shown.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same description lookup for branches, matching on NUMSUCURSAL.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' An empty date is replaced by today. The year is then compared with the latest
    ''' YEAR(FECHAFINCIERRE) in STOCKCIERRE, and a year at or before that closing year clears the
    ''' whole form and refocuses this date.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Today.ToShortDateString
        End If
        If Year(Fecha2.FechaDate) <= funcion.Maximo("YEAR(FECHAFINCIERRE)", "STOCKCIERRE") Then
            Mensaje("La fecha cargada pertenece a un periodo cerrado de Stock")
            Limpiar()
            Fecha2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A typed account number is resolved to its internal code, limited to postable accounts of the
    ''' company, with 0 meaning not found. On a hit, Tag gets the code and Label26 the description.
    ''' On a miss the field is cleared and refocused. An empty account resets Tag to 0 and clears
    ''' the label.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If TxtConta1.Cuenta <> "" Then
            Dim codcuenta As Long
            codcuenta = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If codcuenta <> 0 Then
                TxtConta1.Tag = codcuenta
                Label26.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codcuenta.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
            Label26.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same account check for the upper bound, filling Label28.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If TxtConta2.Cuenta <> "" Then
            Dim codcuenta As Long
            codcuenta = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta2.Cuenta, EmpCodigo & "  and asentable = 1")
            If codcuenta <> 0 Then
                TxtConta2.Tag = codcuenta
                Label28.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codcuenta.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta2.Cuenta = "0"
                TxtConta2.Text = ""
                TxtConta2.Mask = TxtConta2.Mask
                TxtConta2.Focus()
            End If
        Else
            TxtConta2.Tag = 0
            Label28.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each range is checked only when both of its ends are filled. The ends are compared as
    ''' strings, so the order follows character order rather than numeric value. The first failure
    ''' shows a message, focuses the upper field and returns False. Dates are not checked here.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TxtConta1.Text.Length <> 0 And TxtConta2.Text.Length <> 0 Then
            If CStr(TxtConta2.Cuenta) < CStr(TxtConta1.Cuenta) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TxtConta2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' For each range, exactly one of three cases applies: both ends give a between pair, only the
    ''' lower end gives &gt;=, and only the upper end gives &lt;=. For example, with TextBox1 set to
    ''' "100" and every other field empty, condicion becomes "AND P.CODIGOBARRA &gt;= '100'".
    ''' Products and branches are tested by their Text, but accounts are tested by Cuenta.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion + "AND P.CODIGOBARRA >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion + "AND P.CODIGOBARRA <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta <> "" Then
            condicion = condicion + "AND PL.NUMPLANCUENTA >= '" & Comillas(TxtConta1.Cuenta) & "' AND PL.NUMPLANCUENTA <= '" & Comillas(TxtConta2.Cuenta) & "' "
        End If
        If TxtConta1.Cuenta <> "" And TxtConta2.Cuenta = "" Then
            condicion = condicion + "AND PL.NUMPLANCUENTA >= '" & Comillas(TxtConta1.Cuenta) & "'"
        End If
        If TxtConta1.Cuenta = "" And TxtConta2.Cuenta <> "" Then
            condicion = condicion + "AND PL.NUMPLANCUENTA <= '" & Comillas(TxtConta2.Cuenta) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion + "AND S.NUMSUCURSAL <= '" & Comillas(TextBox10.Text) & "' "
        End If
        ' Dates are passed as text and converted with CAST to DATETIME on the server, so the
        ' string from FechaCadena must be in a form the server can parse.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND FECHA >= CAST('" & Comillas(Fecha1.FechaCadena) & "' AS DATETIME) AND FECHA <= CAST('" & Comillas(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND FECHA >= CAST('" & Comillas(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND FECHA <= CAST('" & Comillas(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' The check box maps to 1 when checked and 0 otherwise. That flag, both date strings, the six
    ''' description labels, condicion, CODPOLLITO and CODPOLLO all go to
    ''' informe.InfProcesoDifFechaInventario, whose result feeds the report.
    ''' </summary>
    Private Sub infInfFechaInventario()
        Dim SintSinDesgloseProducto As Byte
        If CType(FlatCheckBox1, CheckBox).Checked = True Then
            SintSinDesgloseProducto = 1
        Else
            SintSinDesgloseProducto = 0
        End If
        ' A new viewer and report are created on every click, so each Procesar opens another
        ' maximized window and leaves earlier ones open.
        Ver = New VerInformes()
        reporte = New Reportes.InfProcesoFecInventario
        reporte.SetDataSource(informe.InfProcesoDifFechaInventario(Fecha1.FechaCadena, Fecha2.FechaCadena, Label18.Text, Label20.Text, Label2.Text, Label4.Text, Label26.Text, Label28.Text, condicion, SintSinDesgloseProducto, CODPOLLITO, CODPOLLO))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub Fecha2_TextChanged(sender As Object, e As EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Same closed-period rule as Fecha2_Validated, applied to the start date. A rejected date
    ''' clears the form and returns focus here.
    ''' </summary>
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
        If Fecha1.FechaCadena = "" Then
            Fecha1.Text = Today.ToShortDateString
        End If
        If Year(Fecha1.FechaDate) <= funcion.Maximo("YEAR(FECHAFINCIERRE)", "STOCKCIERRE") Then
            Mensaje("La fecha cargada pertenece a un periodo cerrado de Stock")
            Limpiar()
            Fecha1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the end date, and '*' shows this control's Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Up wraps back to the last account field, and Down goes to the end date.
    ''' </summary>
    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged

    End Sub
End Class
End Namespace
