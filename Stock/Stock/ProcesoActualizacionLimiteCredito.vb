' Updates customer credit limits in bulk. The user may set customer and seller number ranges, a
' customer type, a currency, and either an amount or a percentage. cmdProceso_Click checks the
' active input and asks for confirmation. Procesar then calls ArmarCondicion to build SQL filter
' fragments and passes them, with the value, mode and decimal count, to actualizaLimiteCredito. It
' reports the returned row count in a popup. Form fields carry this state between handlers, and
' ElriVo.xml beside the assembly stores the window state and gradient colours between sessions.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D


Namespace stock
Partial Public Class ProcesoActualizacionLimiteCredito
    ''' <summary>
    ''' Shared helper used for the reader-based combo loads, code and description lookups, and range
    ''' validation throughout the form.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the actual credit-limit update in Procesar and returns the affected count or a
    ''' failure code.
    ''' </summary>
    Dim sentActualizacionLimiteCredito As New SentActualizacionLimiteCredito.ActualizacionLimiteCredito
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion. Every clause starts with "AND " and ends with a
    ''' space, so the clauses can be chained and appended after an existing WHERE condition.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionTipoCliente As String = ""
    ''' <summary>
    ''' Set only by DecimalMoneda when the currency combo changes. It is 0 for a currency with no
    ''' decimals, otherwise the global amount precision, and it is passed unchanged to the update.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Value sent to the update, taken from TxtMonedaBase of whichever input is enabled. If neither
    ''' branch in Procesar assigns it, the value from the previous run is kept.
    ''' </summary>
    Dim enviar As String
    ''' <summary>
    ''' 0 means the value is an amount and 1 means a percentage. Procesar sets it next to enviar.
    ''' </summary>
    Dim modo As Integer
    ''' <summary>
    ''' Receives the code chosen in the lookup dialog, with 0 meaning nothing was chosen.
    ''' buscar_tabla and Limpiar reset it to 0, and the keypress handlers read it right after the
    ''' dialog closes.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Single reader shared by both combo loaders. Each loader closes it before returning, so the
    ''' next load can reuse the field.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Names of the two gradient colours, refreshed on every colour change and just before closing,
    ''' and written to the XML file.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Toggle between 0 and 1 that Timer1_Tick uses to alternate the warning label's colour.
    ''' </summary>
    Dim c As Integer = 0
    ''' <summary>
    ''' Raw DECIMALES value of the selected currency, used only to decide canDecimales.
    ''' </summary>
    Dim decimales As Integer

#Region "COLOR FORMULARIO"
    ''' <summary>
    ''' Repaints at once so the new gradient shows, and records the colour names that the Closing
    ''' handler persists.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. A zero-size client rectangle, as when the window is minimised, makes
    ''' LinearGradientBrush throw, so errors are swallowed and that paint is skipped. The brush is
    ''' disposed in Finally on every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brocha As Brush = Nothing
        Try
            Brocha = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
        Catch
        Finally
            If Brocha IsNot Nothing Then
                Brocha.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint after a resize so the gradient is recomputed over the new client size
    ''' instead of leaving stretched or partial areas.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly; a missing file or missing
    ''' configuration/Usuario node throws. Only "add" entries with these three keys are used. A
    ''' value of "1" maximises, any other value restores Normal, and a missing key leaves the
    ''' designer defaults.
    ''' </summary>
    Public Sub Configuraciones()

        Dim ensambladoSentencias As System.Reflection.Assembly

        ensambladoSentencias = System.Reflection.Assembly.GetExecutingAssembly
        Dim rutaSentencias As String = ensambladoSentencias.Location
        Dim RutaApp As String = rutaSentencias

        ' GetDirectoryName strips the assembly file name, so the settings file is looked up in the
        ' executable's folder, not in the current directory.
        RutaApp = System.IO.Path.GetDirectoryName(rutaSentencias)
        Dim Arch As New System.IO.FileInfo(RutaApp & "\ElriVo.xml")
        Dim d As New System.Xml.XmlDocument
        d.Load(Arch.FullName)

        Dim nodo As Xml.XmlNode
        For Each nodo In d("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' GetNamedItem returns Nothing for an absent attribute, so an "add" node without a
                ' key or value attribute raises an exception when its Value is read.
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionLimiteCredito" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionLimiteCreditoColor1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionLimiteCreditoColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It reloads ElriVo.xml, overwrites the values of the three
    ''' existing keys and saves the file. Keys missing from the file are not added, so a missing
    ''' entry stays missing, and a missing file or node throws while the form is closing.
    ''' </summary>
    Private Sub ProcesoActualizacionLimiteCredito_Closing(ByVal sender As Object, _
                                             ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Read again here because ColorChanged may not have fired since the colours were loaded
        ' from the file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim ensambladoSentencias As System.Reflection.Assembly
        ensambladoSentencias = System.Reflection.Assembly.GetExecutingAssembly
        Dim rutaSentencias As String = ensambladoSentencias.Location
        Dim RutaApp As String = rutaSentencias

        RutaApp = System.IO.Path.GetDirectoryName(rutaSentencias)

        Dim Arch As New System.IO.FileInfo(RutaApp & "\ElriVo.xml")
        Dim d As New System.Xml.XmlDocument
        d.Load(Arch.FullName)

        Dim nodo As Xml.XmlNode
        For Each nodo In d("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionLimiteCredito" Then
                    ' Only Maximized is stored as "1". Normal and Minimized both become "0", which
                    ' Configuraciones later restores as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionLimiteCreditoColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionLimiteCreditoColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back to the same path, so entries for other forms in the
        ' Usuario node are kept as they were read.
        d.Save(Arch.FullName)
    End Sub

#End Region

#Region "FUNCIONES"
    ''' <summary>
    ''' Styles only the direct children of the given control, with no recursion. That is why Load
    ''' calls it once for the form and once for GroupBox2. Controls are matched by exact runtime
    ''' type name, so derived types with other names are left unstyled. Every child, styled or not,
    ''' gets the Salir keypress handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim objfuncion As New Funcion.Funcion
        ' Each configured size is raised by a quarter point. For example, a TAMANO1 of 8 gives
        ' 8.25 point text for text boxes, radio buttons, combos and check boxes.
        Dim TAMANO1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim TAMANO2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim TAMANO3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim TAMANO4 As Single = CDbl(Principal.TAMANO4) + 0.25
        Dim unControl As Control
        For Each unControl In elControl.Controls
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or _
              unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The red, green and blue parts of the configured colour are extracted separately
                ' through the helper and combined with FromArgb, which throws if any part falls
                ' outside 0 to 255.
                unControl.ForeColor = Color.FromArgb(CInt(objfuncion.ColorRed(Principal.CONCOLOR1)), CInt(objfuncion.ColorGreen(Principal.CONCOLOR1)), CInt(objfuncion.ColorBlue(Principal.CONCOLOR1)))
            End If
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CInt(objfuncion.ColorRed(Principal.CONCOLOR2)), CInt(objfuncion.ColorGreen(Principal.CONCOLOR2)), CInt(objfuncion.ColorBlue(Principal.CONCOLOR2)))
            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CInt(objfuncion.ColorRed(Principal.CONCOLOR4)), CInt(objfuncion.ColorGreen(Principal.CONCOLOR4)), CInt(objfuncion.ColorBlue(Principal.CONCOLOR4)))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CInt(objfuncion.ColorRed(Principal.CONCOLOR3)), CInt(objfuncion.ColorGreen(Principal.CONCOLOR3)), CInt(objfuncion.ColorBlue(Principal.CONCOLOR3)))
            End If
            ' Attached with AddHandler on each call, so running this twice on the same container
            ' attaches Salir twice to its children.
            AddHandler unControl.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Closes the form when Esc (ASCII 27) is pressed in any child that AsignarEventos wired.
    ''' Closing still raises the Closing handler, which saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The text "0" means nothing to report. Callers pass the results of the validation helpers
    ''' straight in, and only real messages raise the auto-hiding popup.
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
    ''' Resets all inputs and reloads both combos. Items are cleared first so reloading does not
    ''' duplicate entries. Reloading also reselects the priority currency, which through
    ''' ComboBox5_SelectedIndexChanged refreshes ComboBox5.Tag and canDecimales. Finally the amount
    ''' mode is selected.
    ''' </summary>
    Public Sub Limpiar()
        TextBox7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox10.Text = ""

        Label2.Text = ""
        Label6.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label14.Text = ""

        TxtMoneda1.Text = ""
        TxtMoneda3.Text = ""

        ComboBox1.Items.Clear()
        ComboBox5.Items.Clear()

        cargarcombobox1()
        cargarcombobox5()
        ComboBox1.Enabled = True
        ComboBox5.Enabled = True
        ' Clears any code left by an earlier lookup so it cannot leak into the next search.
        campo_clave_tablas = 0
        TextBox6.Focus()

        ' Warning caption that Timer1_Tick makes blink. Its colour is reset to black so the blink
        ' cycle starts from a known state.
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbCrLf
        Label2.Text = Label2.Text + "QUERER MODIFICAR LOS VALORES DEL LÍMITE DE CRÉDITO "
        Label2.ForeColor = Color.Black
        RadioButton1.Checked = True
        RadioButton2.Checked = False

    End Sub

    ''' <summary>
    ''' Sets captions and tooltips, and the decimal places of both value inputs. The percentage
    ''' input uses the quantity precision, while the amount input uses the amount precision.
    ''' </summary>
    Public Sub texto()
        Label29.Text = "Desde Cliente"
        Label24.Text = "Hasta Cliente"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label1.Text = "Moneda Principal"
        Label3.Text = "Tipo Cliente"
        Label5.Text = "%"
        RadioButton1.Text = "Por Importe"
        RadioButton2.Text = "Por Porcentaje"
        CheckBox3.Text = "Actualizar Todos los Clientes"
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(cmdLimpiar, "Limpia los parametros de selección")
        cmdSalir.Text = "&Salir"
        Tool.SetToolTip(cmdSalir, "Salir del formulario")
    End Sub

    Private Function funFecha() As String
        'Devuelve la fecha actual en formato dd/mm/yyyy
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now(), "MM")
        funFecha = funFecha & "/" & Format(Now(), "yyyy")
    End Function

    ''' <summary>
    ''' Order matters. Styling runs first, then Limpiar fills the combos and sets the mode, then
    ''' texto sets captions and precisions. Configuraciones runs last so the saved window state and
    ''' colours override the designer defaults.
    ''' </summary>
    Private Sub ProcesoActualizacionLimiteCredito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call AsignarEventos(GroupBox2)
        Limpiar()
        texto()
        Configuraciones()

        TextBox6.Focus()
    End Sub

    Private Sub cargarcombobox1()
        dr = sentFuncion.lista_TipoCliente(Principal.EmpCodigo)
        ComboBox1.Tag = "0"
        ComboBox1.Items.Add("------ TODOS -------")
        While dr.Read = True
            ComboBox1.Items.Add(dr("TIPOCLIENTE"))
            ComboBox1.Tag = dr("CODTIPOCLIENTE")
        End While
        ComboBox1.SelectedIndex = 0
        dr.Close()
    End Sub
    ''' <summary>
    ''' Has no placeholder. The selected entry is the row whose PRIORIDAD is 1, the last such row if
    ''' there are several, or index 0 if there is none. Setting SelectedIndex raises
    ''' ComboBox5_SelectedIndexChanged when the index changes, which recomputes the currency code
    ''' and decimals.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(Principal.EmpCodigo)
        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        While dr.Read = True
            Dim pos As Integer = ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr("CODMONEDA")
                indice = pos
            End If
        End While
        ComboBox5.SelectedIndex = indice
        dr.Close()
    End Sub
    ''' <summary>
    ''' Hands the table name, the code column, the number column and the description expression to
    ''' the BuscarCodigo dialog through shared Principal fields, then shows the dialog modally.
    ''' campo_clave_tablas receives the chosen code only on OK and otherwise stays 0. The dialog is
    ''' disposed afterwards because ShowDialog does not dispose it.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, _
                            ByVal nombre_campo_descripcion As String, _
                            ByVal nombre_campo_codigo As String, _
                            ByVal nombre_campo_numcodigo As String, _
                            Optional ByVal orden As Long = 0)
        Dim frm As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        campo_clave_tablas = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        frm.Text = nombre_tabla
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros
            result = frm.ResultadoBusqueda
            campo_clave_tablas = result.CodBuscar
        End If
        frm.Dispose()
    End Sub

#End Region

#Region "BOTONES"

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

    ''' <summary>
    ''' Builds condiciones from the customer and seller ranges unless CheckBox3 is checked, in which
    ''' case no range filter is added. Each range adds both bounds, the lower bound only, or the
    ''' upper bound only, depending on which boxes are filled. For example, TextBox6 "100" and
    ''' TextBox5 "250" give "AND C.NUMCLIENTE &gt;= 100 AND C.NUMCLIENTE &lt;= 250 ". The C. and VN.
    ''' prefixes are written here, so the receiving query has to use those aliases.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            'ARMADO DE CONDICION PARA CLIENTES
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                ' A value is inserted bare only when both bounds are numeric. Otherwise both are
                ' quoted with apostrophes doubled, so "A'1" becomes 'A''1'. Mixed input such as
                ' "10" and "Z" therefore compares as text.
                If IsNumeric(TextBox6.Text.Trim) And IsNumeric(TextBox5.Text.Trim) Then
                    condiciones = condiciones + "AND C.NUMCLIENTE >= " & TextBox6.Text.Trim & " AND C.NUMCLIENTE <= " & _
                    TextBox5.Text.Trim & " "
                Else
                    condiciones = condiciones + "AND C.NUMCLIENTE >= '" & TextBox6.Text.Trim.Replace("'", "''") & "' AND C.NUMCLIENTE <= '" & _
                    TextBox5.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                If IsNumeric(TextBox6.Text.Trim) Then
                    condiciones = condiciones + "AND C.NUMCLIENTE >= " & TextBox6.Text.Trim & " "
                Else
                    condiciones = condiciones + "AND C.NUMCLIENTE >= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox5.Text.Trim) Then
                    condiciones = condiciones + "AND C.NUMCLIENTE <= " & TextBox5.Text.Trim & " "
                Else
                    condiciones = condiciones + "AND C.NUMCLIENTE <= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            'ARMADO DE CONDICION PARA VENDEDOR
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox7.Text.Trim) And IsNumeric(TextBox10.Text.Trim) Then
                    condiciones = condiciones + "AND VN.NUMVENDEDOR >= " & TextBox7.Text.Trim & " AND VN.NUMVENDEDOR <= " & _
                    TextBox10.Text.Trim & " "
                Else
                    condiciones = condiciones + "AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND VN.NUMVENDEDOR <= '" & _
                    TextBox10.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                If IsNumeric(TextBox7.Text.Trim) Then
                    condiciones = condiciones + "AND VN.NUMVENDEDOR >= " & TextBox7.Text.Trim & " "
                Else
                    condiciones = condiciones + "AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox10.Text.Trim) Then
                    condiciones = condiciones + "AND VN.NUMVENDEDOR <= " & TextBox10.Text.Trim & " "
                Else
                    condiciones = condiciones + "AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
        End If

        condicionTipoCliente = ""
        If ComboBox1.SelectedIndex <> 0 Then
            ' Uses the Tag resolved when the entry was selected, not the visible text.
            condicionTipoCliente = condicionTipoCliente & "AND C.CODTIPOCLIENTE = '" & ComboBox1.Tag & "' "
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the upper seller bound. '*' (ASCII 42) opens the seller lookup and is
    ''' suppressed so it is not typed. A successful lookup fills the seller number, its Tag and the
    ''' description label, and a description result of "0" is shown as blank.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                If Label6.Text = "0" Then
                    Label6.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as the lower bound, applied to the upper seller bound. Enter continues to the
    ''' customer-type combo.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ComboBox1.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else
                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows follow the same field order as Enter: TextBox6, TextBox5, TextBox7,
    ''' TextBox10, then ComboBox1.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                ComboBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Text.Length is used as a Boolean, so any non-empty text runs the checks. The first call
    ''' shows the seller description in Label6, and the second checks the pair of bounds together.
    ''' Both results go through Mensaje, which stays silent on "0".
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim resultado As String
        If TextBox7.Text.Length Then
            resultado = sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo)
            Mensaje(resultado)

            resultado = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Mensaje(resultado)
        Else
            Label6.Text = ""
        End If

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim resultado As String
        If TextBox10.Text.Length Then
            resultado = sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo)
            Mensaje(resultado)

            ' The pair check is repeated here so editing either bound revalidates the range.
            resultado = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Mensaje(resultado)
        Else
            Label14.Text = ""
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the upper customer bound. '*' opens the customer lookup, whose description
    ''' column is a SQL expression that joins the surname and name with a comma. On success the
    ''' number and the label are filled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            Else
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                Label30.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                If Label30.Text = "0" Then
                    Label30.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same customer lookup for the upper bound. Enter continues to the first seller field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            KeyAscii = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            Else
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                If Label31.Text = "0" Then
                    Label31.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the customer description in Label30 and checks the customer pair, or clears the label
    ''' when the box is empty.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim resultado As String
        If TextBox6.Text.Length Then
            resultado = sentFuncion.descripcion_rango(TextBox6, Label30, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", Principal.EmpCodigo)
            Mensaje(resultado)

            resultado = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Mensaje(resultado)
        Else
            Label30.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TextBox6_Validated for the upper bound, rechecking the same pair.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim resultado As String
        If TextBox5.Text.Length Then
            resultado = sentFuncion.descripcion_rango(TextBox5, Label31, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", Principal.EmpCodigo)
            Mensaje(resultado)

            resultado = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Mensaje(resultado)
        Else
            Label31.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Up is listed with no action because this is the first field in the navigation order.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down moves to the percentage box, which is disabled in amount mode.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox5.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks only the enabled input, since the radio buttons keep exactly one enabled. The amount
    ''' must be non-empty, and the percentage must be non-empty and non-zero. Before Val, dots are
    ''' removed and commas become dots, so "1.250,5" is read as 1250.5 and "0,00" as 0, which is
    ''' rejected. Procesar runs only when the confirmation dialog returns Yes.
    ''' </summary>
    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Dim frm As New frmMensaje
        If TxtMoneda1.Enabled = True Then
            If TxtMoneda1.Text.Trim.Length = 0 Then
                Mensaje("Por favor, Ingrese el Importe a ser Procesado")
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If
        If TxtMoneda3.Enabled = True Then
            If TxtMoneda3.Text.Trim.Length = 0 Then
                Mensaje("Por favor, Ingrese el Porcentaje a ser Procesado")
                TxtMoneda3.Focus()
                Exit Sub
            Else
                If Val(TxtMoneda3.Text.Replace(".", "").Replace(",", ".")) = 0 Then
                    Mensaje("Error, El valor de este campo no puede ser 0")
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
            End If
        End If
        frm.lblMensaje.Text = "Desea Actualizar el límite de Crédito?"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            Procesar()
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Converts the form state into arguments for the update and turns the returned count into a
    ''' message. ArmarCondicion runs first so both filter fields are current.
    ''' </summary>
    Public Sub Procesar()
        ArmarCondicion()
        If RadioButton1.Checked = True Then
            If TxtMoneda1.Enabled = True Then
                enviar = TxtMoneda1.TxtMonedaBase
                modo = 0
            End If
        End If
        If RadioButton2.Checked = True Then
            If TxtMoneda3.Enabled = True Then
                enviar = TxtMoneda3.TxtMonedaBase
                modo = 1
            End If
        End If

        Dim cant As Long

        cant = sentActualizacionLimiteCredito.actualizaLimiteCredito(Principal.EmpCodigo, enviar, modo, canDecimales, condicionTipoCliente, condiciones)


        ' 1000000001 is matched before the ">= 2" case, so that failure code is not reported as a
        ' count of updated rows. Negative results produce no message.
        Select Case cant
            Case Is = 0
                Mensaje("No se ha procesado ningún registro, Por favor verifique !!")
            Case Is = 1
                Mensaje("Se ha actualizado " & cant & " registro exitosamente !!")
            Case Is = 1000000001
                Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case Is >= 2
                Mensaje("Se han actualizado " & cant & " registros exitosamente !!")
        End Select
    End Sub

    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdProceso.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                cmdProceso.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reapplies the amount precision after every edit so the displayed format stays consistent.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
    End Sub
#End Region

    ''' <summary>
    ''' Resolves the type code from its description and stores it in Tag for ArmarCondicion. The
    ''' placeholder at index 0 leaves Tag unchanged because that entry adds no filter anyway.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length <> 0 And ComboBox1.SelectedIndex <> 0 Then
            ComboBox1.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", _
                                                    "TIPOCLIENTE", "DESTIPOCLIENTE", _
                                                    ComboBox1.Text, Principal.EmpCodigo)
        End If
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Left and Right arrows move between the two combos, since Up and Down change the selected
    ''' item.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                TextBox10.Focus()
            Case Keys.Right
                ComboBox5.Focus()
        End Select
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ComboBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each tick swaps the warning label between red and black, using c to remember which colour
    ''' comes next.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If c = 0 Then
            Label2.ForeColor = Color.Red
            c = 1
        Else
            Label2.ForeColor = Color.Black
            c = 0
        End If
    End Sub

    ''' <summary>
    ''' Fires both when the amount option is checked and when it is unchecked, so this one handler
    ''' switches modes. It enables one input and clears and disables the other. cmdProceso_Click and
    ''' Procesar rely on that Enabled state to know which value and mode to use.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TxtMoneda1.Enabled = True
            TxtMoneda3.Text = ""
            TxtMoneda3.Enabled = False
            TxtMoneda1.Focus()
        Else
            TxtMoneda3.Enabled = True
            TxtMoneda1.Text = ""
            TxtMoneda1.Enabled = False
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Descripcion_Tabla's result is converted into the Integer field. A currency with 0 decimals
    ''' sends 0, and any other value sends the global amount precision rather than the currency's
    ''' own count.
    ''' </summary>
    Public Sub DecimalMoneda()

        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The code must be resolved before DecimalMoneda runs, because DecimalMoneda reads
    ''' ComboBox5.Tag to find the currency's decimals.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", _
                                                    "MONEDA", "DESMONEDA", _
                                                    ComboBox5.Text, Principal.EmpCodigo)
            DecimalMoneda()
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to whichever value input the current mode has enabled.
    ''' </summary>
    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TxtMoneda1.Enabled = True Then
                TxtMoneda1.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Right always targets the amount box. In percentage mode that box is disabled, so the Focus
    ''' call leaves focus where it is.
    ''' </summary>
    Private Sub ComboBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                ComboBox1.Focus()
            Case Keys.Right
                TxtMoneda1.Focus()
        End Select
    End Sub
End Class
End Namespace
