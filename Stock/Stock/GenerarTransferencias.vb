' A form that sets an origin branch, a destination branch, an account, a date range and a voucher
' type, then runs one of two insert routines in funcion. Load sets the captions and defaults and
' then reads the window state and gradient colours from ElriVo.xml; closing writes them back. Each
' field can be typed or filled from a lookup opened with '*', and is checked when the user leaves
' it. Enter and the Up/Down keys move focus through the fields in a fixed ring. cmdMostrar runs
' Validaciones first and only calls Procesar if it passes; FlatRadioButton1 chooses which insert
' routine Procesar calls.
Namespace Stock
Partial Public Class GenerarTransferencias
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Colour name of the gradient's top-left end. It is set only in ColorChanged and is written to
    ''' the AnularVentaColor1 key on closing.
    ''' </summary>
    Private Color1 As String

    Private Color2 As String
    ''' <summary>
    ''' SQL filter fragment on PM.FECHAPRODUCCION. Procesar rebuilds it on each run, and only the
    ''' production branch of Procesar passes it on.
    ''' </summary>
    Dim condiciones As String
    Private canDecimales As Integer

#End Region

#Region "Procedimientos"
    ''' <summary>
    ''' Repaints the gradient and keeps the colour names so they can be written to ElriVo.xml on
    ''' closing.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh first so OnPaintBackground redraws with the new colours; the names are then kept
        ' in Color1 and Color2 for saving.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The empty Catch swallows any painting error. Finally disposes the brush on both the
            ' normal and the failing path, so repeated repaints do not leak GDI brushes.
            If Not br Is Nothing Then br.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so it must be repainted on every size change
    ''' or the old fill would be stretched or left partly stale.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, the key
    ''' AnularVenta = "1" maximizes the form, and the two colour keys set the gradient. If the file
    ''' is missing, Load throws.
    ''' </summary>
    Private Sub Configuraciones()
        'Status del Formulario
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim arc As String = archivo.Location
        Dim direct As String = arc
        direct = System.IO.Path.GetDirectoryName(arc)
        ' Establis la ruta del archivo
        Dim file As New System.IO.FileInfo(direct & "\ElriVo.xml")
        'creamos la instancia para leer el archivo
        Dim doc As New System.Xml.XmlDocument
        'cargamos el documento con el metodo load del objeto xmldocument
        doc.Load(file.FullName)
        Dim nodo As System.Xml.XmlNode
        'recorremos el nodo
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVenta" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' AColor turns the stored colour name back into a Color, the reverse of the
                ' Color.Name values saved from ColorChanged.
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVentaColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVentaColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next nodo
    End Sub

    ''' <summary>
    ''' Reloads ElriVo.xml and updates the three keys in place. Keys that are not already in the
    ''' file are not added, so the file must already hold the add nodes for them to be saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim arc As String = archivo.Location
        Dim direct As String = arc
        direct = System.IO.Path.GetDirectoryName(arc)
        ' Establis la ruta del archivo
        Dim file As New System.IO.FileInfo(direct & "\ElriVo.xml")
        'creamos la instancia para leer el archivo
        Dim doc As New System.Xml.XmlDocument
        'cargamos el documento con el metodo load del objeto xmldocument
        doc.Load(file.FullName)
        Dim nodo As System.Xml.XmlNode
        'recorremos el nodo
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVenta" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVentaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVentaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        ' Saving to the same path overwrites the file, so any other keys in it are kept as they
        ' were loaded.
        doc.Save(file.FullName)
    End Sub

#End Region

#Region "DISEÑO"
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than through Handles; ASCII 27 (Escape)
    ''' closes the form, which also runs the Closing handlers that save the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then Me.Close()

    End Sub

    Sub Limpiar()
        ' Setting Checked to True when it is already True raises no CheckedChanged, so the handler
        ' is called directly to reload the default branches in that case.
        If FlatRadioButton1.Checked Then FlatRadioButton_CheckedChanged(Nothing, Nothing)
        FlatRadioButton1.Checked = True
        TxtConta1.SetText("1011001001")
        ' SetText alone does not validate, so Validated is called directly to fill TxtConta1.Tag
        ' and Label23 for the default account.
        TxtConta1_Validated(Nothing, Nothing)
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox3.Text = ""
        Label5.Text = ""
        ' Clearing leaves focus on the first date, where data entry normally starts once the
        ' branches are filled in.
        Fecha1.Focus()
    End Sub

    Sub Texto()
        Label1.Text = "Sucursal Origen*"
        Label2.Text = "Sucursal Destino*"
        Label9.Text = "Cuenta Contable"
        Label13.Text = "Desde Fecha"
        Label3.Text = "Hasta Fecha"
        Label4.Text = "Usar Comprobante"
        cmdMostrar.Text = "&Procesar"
        ' Texto runs once, from Load, so Salir is attached only once.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: captions first, then Limpiar fills the defaults, then AsignarEventos, and
    ''' Configuraciones last so the saved window state and colours are applied after everything
    ''' else.
    ''' </summary>
    Private Sub ActualizarCostoVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' A second Closing handler that does the same read, update and save of ElriVo.xml as _Closing,
    ''' so both run when the form closes.
    ''' </summary>
    Private Sub ActualizarCostoVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim arc As String = archivo.Location
        Dim direct As String = arc
        direct = System.IO.Path.GetDirectoryName(arc)
        ' Establis la ruta del archivo
        Dim file As New System.IO.FileInfo(direct & "\ElriVo.xml")
        'creamos la instancia para leer el archivo
        Dim doc As New System.Xml.XmlDocument
        'cargamos el documento con el metodo load del objeto xmldocument
        doc.Load(file.FullName)
        Dim nodo As System.Xml.XmlNode
        'recorremos el nodo
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVenta" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVentaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "AnularVentaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        doc.Save(file.FullName)
    End Sub

#End Region

#Region "EVENTOS KEYPRESS"
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' ASCII 13 (Enter) moves on to the destination branch.
        If keyAscii = 13 Then TextBox2.Focus()
        If keyAscii = 42 And TextBox1.ReadOnly = False Then
            ' ASCII 42 ('*') opens the branch lookup, which returns its choice in the shared
            ' Campo_* variables; "0" in Campo_clave_tablas means nothing was picked, so the field
            ' is left as it was.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Not Campo_clave_tablas = "0" Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled stops the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TxtConta1.Focus()
        If keyAscii = 42 And TextBox2.ReadOnly = False Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Not Campo_clave_tablas = "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        ' Any character not in StringCadena is turned into 0 and discarded, so only those
        ' characters can reach the account box.
        If (InStr(StringCadena, Chr(keyAscii)) = 0) Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then Fecha1.Focus()
            If keyAscii = 42 And TxtConta1.ReadOnly = False Then
                ' The extra condition limits the lookup to rows with ASENTABLE = 1 for the current
                ' company.
                Call Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =")
                If Not Campo_clave_tablas = 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label23.Text = Campo_descripcion_tablas
                End If
                ' Setting keyAscii to 0 makes the last check swallow the '*' just like any
                ' rejected character.
                keyAscii = 0
            End If
        End If

        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha2.Focus()

        ' In the date boxes '*' opens no lookup; it only shows the control's own Mensaje text.
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TextBox3.Focus()

        If keyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then cmdMostrar.Focus()
        If keyAscii = 42 And TextBox3.ReadOnly = False Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
#End Region

#Region "EVENTOS KEYDOWN"
    ''' <summary>
    ''' Up and Down walk a ring TextBox1, TextBox2, TxtConta1, Fecha1, Fecha2, TextBox3 and back, so
    ''' Down from TextBox3 returns to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtConta1.Focus()
        End Select
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                ' Only the account box marks arrow keys handled, so they do not also act inside
                ' that control after focus moves.
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
#End Region

#Region "EVENTOS VALIDATED"
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The shared helper checks the typed branch number against SUCURSAL for the current
        ' company, sets the label and returns a message text that Mensaje shows.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox1, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox2, Label16, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        ' With FlatRadioButton1 checked, origin and destination must have the same
        ' CODSUCURSALPERTENECE; if they differ, focus returns to the destination.
        If FlatRadioButton1.Checked Then
            If TextBox2.Text.Trim <> "" Then
                Dim codPertenece As String = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo)
                Dim codPertenece2 As String = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, EmpCodigo)
                If codPertenece <> codPertenece2 Then
                    Mensaje("La Sucursal no pertenece al Origen")
                    TextBox2.Focus()
                Else
                End If
            Else
            End If
        Else
        End If
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' An empty account is allowed and gives Tag 0, which Procesar passes on as the account.
        If TxtConta1.Cuenta <> "" Then
            ' The lookup accepts only postable accounts (asentable = 1); 0 means the number was
            ' not found.
            Dim cod As Long = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If cod <> 0 Then
                TxtConta1.Tag = cod
                Label23.Text = funcion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", cod.ToString, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra")
                ' A failed lookup clears the account and sets focus back on it, so the user stays
                ' on that field until a valid number is entered or it is left empty.
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
            Label23.Text = ""
        End If
    End Sub


    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Same check as the branch boxes, against TIPOCOMPROBANTE, so Label5 shows the voucher
        ' description.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

    End Sub
#End Region

#Region "Click"
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Procesar runs only when every check in Validaciones passes.
        If Validaciones() Then
            Procesar()

        End If

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub
#End Region

#Region "Procedimientos"
    ''' <summary>
    ''' Returns False at the first failure, after showing a message and focusing the field at fault.
    ''' Fecha1 and TextBox3 are required; TextBox2 and Fecha2 may be empty.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' This is a string comparison, so "0601" to "0602" passes while "0602" to "0601" is
            ' rejected.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        ' Fecha1 must be a date and must pass ControlFechaCierre; Fecha2 goes through the
        ' closing-date check only if it holds a date.
        If IsDate(Fecha1.FechaCadena) Then
            If Not ControlFechaCierre(Fecha1.FechaCadena) Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
                Fecha1.Text = ""
                Fecha1.Focus()
                Return False
            End If
        Else
            Mensaje("Ingrese Fecha")
            Fecha1.Focus()
            Return False
        End If
        If IsDate(Fecha2.FechaCadena) Then
            If Not ControlFechaCierre(Fecha2.FechaCadena) Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
                Fecha2.Text = ""
                Fecha2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' With both dates set, an end date earlier than the start date is rejected.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Builds the date filter, asks for confirmation, then calls one of the two insert routines
    ''' depending on the selected radio button.
    ''' </summary>
    Sub Procesar()
        condiciones = ""

        'Condicion para el rango de fechas
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' With both dates, the filter covers the first day from 00:00:00 through the last day
            ' up to 23:59:59, so both whole days are included.
            condiciones = condiciones & "AND PM.FECHAPRODUCCION  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) " & _
            "AND  PM.FECHAPRODUCCION <= CAST('" & Fecha2.FechaCadena & " 23:59:59' AS DATETIME) "

        End If

        ' Only a start date gives an open-ended filter from that day onward.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND PM.FECHAPRODUCCION >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        ' Only an end date gives a filter up to the end of that day.
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & "AND PM.FECHAPRODUCCION <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' The wait cursor is set before the prompt, and the reset at the end also covers the case
        ' where the user answers No.
        Me.Cursor = Cursors.WaitCursor
        If MsgBox("¿Está seguro de continuar con este proceso?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Proceso") = MsgBoxResult.Yes Then
            Me.Refresh()
            ' Desde is the CODSUCURSALPERTENECE of the origin branch, looked up by its number, not
            ' the origin's own code.
            Dim Desde As String = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo)

            If FlatRadioButton1.Checked Then
                Ver = New VerInformes
                reporte = New Reportes.InfTransferenciasNegativasnoGeneradas
                ' Val on the Tags gives 0 when a Tag is empty or not numeric, so a missing lookup
                ' key reaches the routine as 0. The returned data becomes the source of the report
                ' shown after the message.
                reporte.SetDataSource(funcion.InsertarTransferenciasPorNegativos(Desde, CLng(Val(TextBox1.Tag)), CLng(Val(TextBox2.Tag)), CLng(Val(TextBox3.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, 1, 1, 0, EmpCodigo, UsuCodigo, IpMaquina, CODPOLLITO, CODPOLLO, TxtConta1.Tag))
                MsgBox("Proceso de generación terminado", MsgBoxStyle.Information, "Generar Transferencias")
                Ver.MyCrystalReportViewer1.DisplayGroupTree = False
                Ver.MyCrystalReportViewer1.ReportSource = reporte
                Ver.WindowState = FormWindowState.Maximized
                Ver.Show()
            Else
                ' This branch returns only True or False and shows no report; it is the only one
                ' that receives condiciones.
                If funcion.InsertarTransferenciasPorProduccion(Desde, CLng(Val(TextBox1.Tag)), CLng(Val(TextBox2.Tag)), CLng(Val(TextBox3.Tag)), Fecha1.FechaCadena, Fecha2.FechaCadena, 1, 1, 0, EmpCodigo, UsuCodigo, IpMaquina, CODPOLLITO, CODPOLLO, TxtConta1.Tag, condiciones) = True Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Registros Generados...", MsgBoxStyle.Information, "Proceso")
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("El proceso no puede continuar", MsgBoxStyle.Information, "Proceso")
                End If
            End If

        End If
        ' Final cursor reset, reached on every path through the confirmation prompt.
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Eventos Check"
    ''' <summary>
    ''' Handles both radio buttons, so one switch can run it twice, once for the button being
    ''' unchecked and once for the one being checked; each run sets the pair from the button that is
    ''' checked.
    ''' </summary>
    Private Sub FlatRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatRadioButton1.CheckedChanged, FlatRadioButton2.CheckedChanged
        If FlatRadioButton1.Checked Then
            TextBox1.Text = "0601"
            ' Each default is validated right away so the Tag and label are filled without the
            ' user leaving the box.
            TextBox1_Validated(Nothing, Nothing)
            TextBox2.Text = "0602"
            TextBox2_Validated(Nothing, Nothing)
            TextBox1.Enabled = True
            TextBox2.Enabled = True
        Else
            TextBox1.Text = "0301"
            TextBox1_Validated(Nothing, Nothing)
            TextBox2.Text = "0601"
            TextBox2_Validated(Nothing, Nothing)
            ' In the second mode the branch boxes are disabled, so the preset pair cannot be
            ' changed.
            TextBox1.Enabled = False
            TextBox2.Enabled = False
        End If
        Fecha1.Focus()
    End Sub

    ''' <summary>
    ''' Shows the date control's message, then clears the field and sets focus back on it if the
    ''' date fails the closing-date check.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
            Fecha1.Text = ""
            Fecha1.Focus()
        End If
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        ' Same closing-date check for the end date as for Fecha1.
        If Not ControlFechaCierre(Fecha2.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual")
            Fecha2.Text = ""
            Fecha2.Focus()
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
#End Region
End Class
End Namespace
