' Collects range filters for branch, client, seller, brand and supplier, plus a date span. It
' turns them into SQL condition fragments and exports a month-by-month sales summary to an Excel
' workbook. On load the form calls AsignarEventos, clears the fields and sets the captions, then
' restores window state and gradient colours from OndaNet.xml next to the executing assembly;
' closing writes them back to the same entries. Each range box filters keystrokes against
' StringCadena, moves focus on Enter or the arrow keys, and opens a Buscar_Tabla lookup on '*',
' whose result arrives through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. Pressing Mostrar runs Validaciones, then ArmarCondicion, then
' ResumenVentasGeneral, which asks for a file, fetches the DataSet and hands it to
' CreaObjetoExcel.
Imports System.Xml
Imports System.ComponentModel
Imports System.IO
Namespace Stock
Partial Public Class RangoResumenVentasGeneral
    ''' <summary>
    ''' Filter fragment rebuilt from scratch by ArmarCondicion on every Mostrar click and read by
    ''' ResumenVentasGeneral right after; it holds the conditions written against the S, C, VE, MC
    ''' and PR aliases.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Same filters as condiciones, written against the S2, CL2, VE2, MC2 and PR2 aliases, so both
    ''' copies always carry identical ranges.
    ''' </summary>
    Dim condiciones2 As String = ""
    ''' <summary>
    ''' Decimal count handed as the first argument of the report query in ResumenVentasGeneral.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names recorded by ColorChanged and written to OndaNet.xml by _Closing; they only get
    ''' a value when that handler has run.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String


    ''' <summary>
    ''' Keeps Color1 and Color2 in step with the two corner colour pickers so the closing handler
    ''' can persist them, and repaints so the gradient shows the new colours at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again with the new corner colours.
        Me.Refresh()
        ' Color.Name gives the known colour name for named colours and a hexadecimal ARGB string
        ' otherwise, which is the text AColor reads back in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from the top-left picker colour to
    ''' the bottom-right one, sized to the current client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs) 'PARA CAMBIAR EL COLOR DE FONDO
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimised, so any exception here just leaves the background unpainted.
        Try
            Using LGB As Drawing.Brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(LGB, Me.ClientRectangle)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a resize must trigger a full repaint or the old
    ''' gradient would be stretched or partly left behind.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize 'PARA CAMBIAR EL COLOR DE FONDO
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the window state and both corner colours saved for this form. It reads "add"
    ''' elements under configuration/Usuario in OndaNet.xml and matches their key attribute against
    ''' the form Name, with "Color1" and "Color2" suffixes for the colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dir As String
        dir = Ensamblado.Location
        Dim CadenaOriginal As String

        CadenaOriginal = dir
        ' Only the folder of the executing assembly is kept, so OndaNet.xml is always looked for
        ' beside the program binary rather than in the current directory.
        CadenaOriginal = System.IO.Path.GetDirectoryName(dir)


        'enlaza, abre data del archivo xml
        Dim databaseFile As New FileInfo(CadenaOriginal + "\OndaNet.xml")
        ' XmlDocument.Load throws if the file is missing or not well-formed, and nothing here
        ' catches it, so the form load fails in that case.
        Dim doc As New XmlDocument
        Dim y As XmlNode
        doc.Load(databaseFile.FullName)
        ' The indexer returns Nothing when configuration or Usuario is absent, so the file must
        ' contain both elements for the loop to run.
        For Each y In doc("configuration")("Usuario")
            If y.Name = "add" Then
                ' Every "add" element needs both key and value attributes; GetNamedItem returns
                ' Nothing for a missing one and reading its Value then fails.
                If y.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" restores a maximised window; any other value,
                    ' including "0", gives a normal window.
                    If y.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized     'retornar estado si estaba maximizado cuando se creo el archivo xml 
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' For a form named F the colour entries are keyed "FColor1" and "FColor2", so they
                ' never collide with the plain "F" entry that holds the window state.
                If y.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' AColor restores known colour names and hexadecimal ARGB names; any
                    ' other text gives a colour with ARGB value 0.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(y.Attributes.GetNamedItem("value").Value.ToString) ' retorna los colores de las esquinas
                End If
                If y.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(y.Attributes.GetNamedItem("value").Value.ToString) ' retorna los colores de las esquinas
                End If


            End If


        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones run while the form closes. It walks the same configuration/Usuario
    ''' entries, overwrites the window-state and colour values of the entries keyed by this form's
    ''' Name, and saves the whole document back to OndaNet.xml.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dir As String
        dir = Ensamblado.Location
        Dim CadenaOriginal As String

        CadenaOriginal = dir
        CadenaOriginal = System.IO.Path.GetDirectoryName(dir)


        'enlaza, abre data del archivo xml
        Dim databaseFile As New FileInfo(CadenaOriginal + "\OndaNet.xml")
        Dim doc As New XmlDocument
        Dim y As XmlNode
        doc.Load(databaseFile.FullName)
        ' Only entries that already exist are updated; no new "add" element is created, so a form
        ' without entries in the file stores nothing.
        For Each y In doc("configuration")("Usuario")
            If y.Name = "add" Then
                If y.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Stored as "1"/"0" because Configuraciones tests for exactly "1" when
                        ' reading it back.
                        y.Attributes.GetNamedItem("value").Value = "1"      'almacenar estado "maximizado" cuando se cierra el formulario
                    Else
                        y.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If y.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written as they stand, so the saved text is whatever
                    ' ColorChanged last recorded from the pickers.
                    y.Attributes.GetNamedItem("value").Value = Color1 ' grabar color de esquina 1
                End If
                If y.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    y.Attributes.GetNamedItem("value").Value = Color2 ' grabar color de esquina 2
                End If

            End If


        Next
        ' Saving rewrites the entire file, so any other entries loaded into doc are written back
        ' unchanged alongside the updated ones.
        doc.Save(databaseFile.FullName)
    End Sub

    ''' <summary>
    ''' Subscribed to the form's KeyPress in Texto; a character code of 27, the Escape key, closes
    ''' the form, and every other key is ignored here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If numeroascii = 27 Then   'la tecla ESC cierra la ventana
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every criterion to its starting state: empties all range boxes and their description
    ''' labels, sets both dates to today, unticks the three grouping boxes, clears the shared lookup
    ''' key and puts focus on the first branch box.
    ''' </summary>
    Public Sub Limpiar()
        tb_d_sucursal.Text = ""
        tb_h_sucursal.Text = ""
        tb_d_cliente.Text = ""
        tb_h_cliente.Text = ""
        tb_d_vendedor.Text = ""
        tb_h_vendedor.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        tb_d_marca.Text = ""
        tb_h_marca.Text = ""
        tb_d_proveedor.Text = ""
        tb_h_proveedor.Text = ""
        lbl_d_sucursal.Text = ""
        lbl_h_sucursal.Text = ""
        lbl_h_cliente.Text = ""
        lbl_d_cliente.Text = ""
        lbl_d_vendedor.Text = ""
        lbl_h_vendedor.Text = ""
        lbl_d_marca.Text = ""
        lbl_h_marca.Text = ""
        lbl_d_proveedor.Text = ""
        lbl_h_proveedor.Text = ""
        ' The date boxes are reset and then given today's short date, so after clearing, the date
        ' range always covers the current day only.
        Fecha1.ResetText()
        Fecha2.ResetText()
        cb_vendedor.Checked = False
        cb_zona.Checked = False
        cb_cliente.Checked = False
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clearing the shared lookup key means an earlier selection cannot be mistaken for a new
        ' one by the next '*' lookup.
        Campo_clave_tablas = 0 ' campo clave de la tabla seleccionada
        MonedaPredeterminada()
        ' Focus goes to the first box of the navigation cycle so typing can start straight away.
        tb_d_sucursal.Focus()
    End Sub

    ''' <summary>
    ''' Sets the Spanish captions and tooltips and attaches Salir to the form's KeyPress event.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label3.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label16.Text = "Desde Marca"
        Label17.Text = "Hasta Marca"
        Label19.Text = "Desde Proveedor"
        Label20.Text = "Hasta Proveedor"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' AddHandler adds a new subscription on each call, so Texto must run only once per form
        ' instance or Escape would call Close repeatedly.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Load order matters: AsignarEventos first, then Limpiar resets the fields, Texto sets
    ''' captions and the Escape handler, and Configuraciones runs last so the saved window state and
    ''' colours are applied after everything else is set up.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)         'ENLAZA LOS EVENTOS KEYPRESS
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Keystroke filter for the lower branch bound. A character missing from StringCadena is
    ''' swallowed, Enter moves to the upper bound, and '*' opens the branch lookup and fills the
    ''' box, its Tag and its label from the chosen row.
    ''' </summary>
    Private Sub tb_d_sucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_sucursal.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena; setting the code to 0
        ' marks it to be swallowed at the end through e.Handled.
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            ' Enter (13) passes the allowed-character test only if StringCadena contains it; focus
            ' then moves to the next field.
            If numeroascii = 13 Then
                tb_h_sucursal.Focus()
            End If
        End If
        ' '*' (42) reaches this branch only when StringCadena contains it, because a rejected
        ' character was already turned into 0 above.
        If numeroascii = 42 Then        '***************************************************SUCURSAL DESDE
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Campo_clave_tablas stays 0 when the lookup closes without a choice, and the box
            ' keeps its previous contents.
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    ' The Tag keeps the internal key while Text shows the visible number; the
                    ' report filters use Text, matched against NUMSUCURSAL.
                    tb_d_sucursal.Tag = CType(Campo_clave_tablas, String)
                    tb_d_sucursal.Text = Campo_numero_tablas
                    lbl_d_sucursal.Text = Campo_descripcion_tablas
            End Select
            ' Zeroing the code swallows the '*' itself so it never ends up in the box.
            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound; same filtering and lookup as the lower bound, with Enter moving on to
    ''' the lower client bound.
    ''' </summary>
    Private Sub tb_h_sucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_sucursal.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_d_cliente.Focus()
            End If
        End If

        If numeroascii = 42 Then        ' ---------------------------- Sucursal Hasta
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    tb_h_sucursal.Tag = CType(Campo_clave_tablas, String)
                    tb_h_sucursal.Text = Campo_numero_tablas
                    lbl_h_sucursal.Text = Campo_descripcion_tablas
            End Select
            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    ''' <summary>
    ''' Lower client bound; same pattern as the branch boxes, using the CLIENTES lookup, with Enter
    ''' moving to the upper client bound.
    ''' </summary>
    Private Sub tb_d_cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_cliente.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_h_cliente.Focus()
            End If
        End If
        If numeroascii = 42 Then        '-------------------------------- Cliente Desde

            ' Client lookup shows APELLIDO as the description and returns CODCLIENTE as the key
            ' and NUMCLIENTE as the number, which is the column ArmarCondicion filters on.
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    tb_d_cliente.Tag = CType(Campo_clave_tablas, String)
                    tb_d_cliente.Text = Campo_numero_tablas
                    lbl_d_cliente.Text = Campo_descripcion_tablas
            End Select
            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper client bound; Enter moves focus to the lower seller bound.
    ''' </summary>
    Private Sub tb_h_cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_cliente.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_d_vendedor.Focus()
            End If
        End If

        If numeroascii = 42 Then        '---------------------------------Cliente Hasta

            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    tb_h_cliente.Tag = CType(Campo_clave_tablas, String)
                    tb_h_cliente.Text = Campo_numero_tablas
                    lbl_h_cliente.Text = Campo_descripcion_tablas
            End Select
            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower seller bound; same pattern, with the VENDEDOR lookup under alias V.
    ''' </summary>
    Private Sub tb_d_vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_vendedor.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_h_vendedor.Focus()
            End If
        End If
        If numeroascii = 42 Then        '-------------------------------- Vendedor Desde
            ' The extra column is an SQL subquery that shows the seller's user description, with
            ' ISNULL turning a missing user into an empty string.
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    tb_d_vendedor.Tag = CType(Campo_clave_tablas, String)
                    tb_d_vendedor.Text = Campo_numero_tablas
                    lbl_d_vendedor.Text = Campo_descripcion_tablas
            End Select

            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound; Enter moves to the first date box, which leaves the text-range boxes for
    ''' the date fields.
    ''' </summary>
    Private Sub tb_h_vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_vendedor.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If numeroascii = 42 Then        '-------------------------------- Vendedor Hasta
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    tb_h_vendedor.Tag = CType(Campo_clave_tablas, String)
                    tb_h_vendedor.Text = Campo_numero_tablas
                    lbl_h_vendedor.Text = Campo_descripcion_tablas
            End Select

            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date boxes get no character filtering here: Enter moves on to the second date and '*' shows
    ''' the date control's own Mensaje text through Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim numeroascii As Short

        numeroascii = Asc(e.KeyChar)

        If numeroascii = 13 Then
            Fecha2.Focus()
        End If

        If numeroascii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Second date; Enter moves to the lower brand bound, continuing the Enter chain.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim numeroascii As Short

        numeroascii = Asc(e.KeyChar)

        If numeroascii = 13 Then
            tb_d_marca.Focus()
        End If

        If numeroascii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub tb_d_sucursal9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows (key codes 38 and 40) move focus around a closed cycle: branch, client,
    ''' seller, the two dates, brand, supplier, then back to the first branch box. Marking the key
    ''' handled stops the text box's own arrow handling.
    ''' </summary>
    Private Sub tb_d_sucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_sucursal.KeyDown
        Select Case e.KeyCode
            ' Up from the first field wraps to the last field, the upper supplier bound, which
            ' closes the cycle.
            Case 38
                tb_h_proveedor.Focus()              'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_h_sucursal.Focus()               'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Next link in the arrow cycle, between the lower branch bound and the lower client bound.
    ''' </summary>
    Private Sub tb_h_sucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_sucursal.KeyDown

        Select Case e.KeyCode
            Case 38
                tb_d_sucursal.Focus()               'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_d_cliente.Focus()                'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub



    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub
    ''' <summary>
    ''' Arrow links between the upper branch bound and the upper client bound.
    ''' </summary>
    Private Sub tb_d_cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_cliente.KeyDown

        Select Case e.KeyCode
            Case 38
                tb_h_sucursal.Focus()               'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_h_cliente.Focus()                'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Arrow links between the lower client bound and the lower seller bound.
    ''' </summary>
    Private Sub tb_h_cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_cliente.KeyDown

        Select Case e.KeyCode
            Case 38
                tb_d_cliente.Focus()                'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_d_vendedor.Focus()               'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Arrow links between the upper client bound and the upper seller bound.
    ''' </summary>
    Private Sub tb_d_vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_vendedor.KeyDown

        Select Case e.KeyCode
            Case 38
                tb_h_cliente.Focus()                'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_h_vendedor.Focus()               'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the upper seller bound enters the date boxes.
    ''' </summary>
    Private Sub tb_h_vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_vendedor.KeyDown

        Select Case e.KeyCode
            Case 38
                tb_d_vendedor.Focus()               'Flecha hacia arriba
                e.Handled = True
            Case 40
                Fecha1.Focus()                      'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Arrow links for the first date: back to the seller range, forward to the second date.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38
                tb_h_vendedor.Focus()               'Flecha hacia arriba
                e.Handled = True
            Case 40
                Fecha2.Focus()                      'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the second date continues into the brand range.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()                      'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_d_marca.Focus()                  'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub

    Private Sub tb_d_sucursal9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Only clears the criteria; condiciones and condiciones2 are rebuilt on the next Mostrar
    ''' click, so clearing them here is not needed.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Order is required: Validaciones stops on an inverted range, ArmarCondicion must refresh the
    ''' condition strings before ResumenVentasGeneral reads them, and nothing runs if validation
    ''' fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ResumenVentasGeneral()
        End If
    End Sub
    ''' <summary>
    ''' Turns the three grouping check boxes into 0/1 flags, asks where to save the workbook, and
    ''' only when a file name is chosen runs the report query and builds the Excel sheet from its
    ''' DataSet.
    ''' </summary>
    Private Sub ResumenVentasGeneral()

        Dim saveF As New SaveFileDialog() ' guardar archivo excel
        Dim ds As DataSet
        Dim fileName As String
        fileName = ""
        Dim vend As Integer = 0
        Dim zona As Integer = 0
        Dim cli As Integer = 0
        ' The query receives the grouping choices as integers, 1 when ticked and 0 otherwise,
        ' while CreaObjetoExcel receives the same choices as Booleans.
        If cb_vendedor.Checked = True Then
            vend = 1
        End If
        If cb_zona.Checked = True Then
            zona = 1
        End If
        If cb_cliente.Checked = True Then
            cli = 1
        End If


        ' A cancelled dialog leaves fileName as the empty string set above, which routes to the
        ' message below and skips the query entirely.
        If saveF.ShowDialog() = DialogResult.OK Then
            fileName = saveF.FileName

        End If
        If fileName Is Nothing Or fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ' Each range goes over twice, as the typed number with its description label, together
            ' with the dates as FechaCadena strings, both condition fragments and the grouping
            ' flags.
            ds = informe.infRangoResumenVentasGeneral(canDecimales, tb_d_sucursal.Text, lbl_d_sucursal.Text, tb_h_sucursal.Text, lbl_h_sucursal.Text, tb_d_cliente.Text, lbl_d_cliente.Text, tb_h_cliente.Text, lbl_h_cliente.Text, tb_d_vendedor.Text, lbl_d_vendedor.Text, tb_h_vendedor.Text, lbl_h_vendedor.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, tb_d_marca.Text, lbl_d_marca.Text, tb_h_marca.Text, lbl_h_marca.Text, tb_d_proveedor.Text, lbl_d_proveedor.Text, tb_h_proveedor.Text, lbl_h_proveedor.Text, condiciones, condiciones2, vend, zona, cli)
            ' The fetched DataSet must contain a table named Detalle, which is the only table
            ' CreaObjetoExcel reads.
            CreaObjetoExcel(ds, fileName, cb_vendedor.Checked, cb_zona.Checked, cb_cliente.Checked)
        End If
    End Sub



    ''' <summary>
    ''' Builds a two-row header with a UN/MONTO pair per month, then writes one sheet row for each
    ''' run of consecutive detail rows sharing Campo10, spreading each row's quantity and amount
    ''' into the column pair for its month, and adds per-row total formulas. It shows progress in
    ''' panelProgreso, then makes Excel visible and saves the workbook to fileName.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String, ByVal agrupar_vendedor As Boolean, ByVal agrupar_zona As Boolean, ByVal agrupar_cliente As Boolean)
        Dim tableEx As DataTable = New DataTable
        Dim appEx As Object
        ' Excel is created late-bound through its COM ProgID, so Excel must be installed on the
        ' machine for the export to work.
        appEx = CreateObject("Excel.Application")
        'llamamos a la aplicacion EXEL
        Dim workBook As Microsoft.Office.Interop.Excel.Workbook
        Dim workSheet As Microsoft.Office.Interop.Excel.Worksheet

        workBook = appEx.Workbooks.Add

        ' A new workbook is used and only its first worksheet is written to.
        workSheet = workBook.Worksheets.Item(1)

        ' Used only to reach the xlCenter member of the Constants enumeration.
        Dim eaConsta2 As Microsoft.Office.Interop.Excel.Constants



        'muestra barra de progreso
        labelProgreso.Text = "Cargando 0 de " & dsEx.Tables("Detalle").DefaultView.Count & " registros"
        ' The panel is shown with its bar running from 0 to the number of rows in the Detalle
        ' default view, the same count the main loop walks.
        panelProgreso.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = dsEx.Tables("Detalle").DefaultView.Count

        '----------------------------
        '    valores
        '-----------------------------

        Dim columnasMen As String() = New String() {"", "", "", "", "", "",
                                                    "Enero", "", "Febrero", "", "Marzo", "",
                                                    "Abril", "", "Mayo", "", "Junio", "",
                                                    "Julio", "", "Agosto", "", "Setiembre", "",
                                                    "Octubre", "", "Noviembre", "", "Diciembre", ""}
        ' Row 1 holds the month names over each UN/MONTO pair, with blank text for the six
        ' descriptive columns, and row 2 holds the column captions. Row 1 has 30 entries and row 2
        ' has 32, so columns 31 and 32 only get captions from row 2.
        Dim columnasMen2 As String() = New String() {"Codigo", "Vendedor", "Zona", "Cliente", "Familia", "Producto",
                                                     "UN", "MONTO", "UN", "MONTO", "UN", "MONTO",
                                                     "UN", "MONTO", "UN", "MONTO",
                                                     "UN", "MONTO", "UN", "MONTO",
                                                     "UN", "MONTO",
                                                     "UN", "MONTO",
                                                     "UN", "MONTO",
                                                     "UN", "MONTO",
                                                     "UN", "MONTO",
                                                     "TOTAL CANTIDAD", "TOTAL MONTO"}
        ' Writes row 1 left to right in bold 10-point Arial, one cell per array entry starting at
        ' column 1.
        Dim iCols As Int32 = 0
        For Each objColM In columnasMen
            iCols = iCols + 1
            workSheet.Cells(1, iCols) = objColM.ToString()
            workSheet.Cells(1, iCols).Font.Bold = True
            workSheet.Cells(1, iCols).Font.Size = 10
            workSheet.Cells(1, iCols).Font.Name = "ARIAL"
        Next
        iCols = 0
        ' Writes row 2 the same way; since all 32 captions start from column 1, month pairs begin
        ' at column 7.
        For Each objCol In columnasMen2
            iCols = iCols + 1
            workSheet.Cells(2, iCols) = objCol.ToString()
            workSheet.Cells(2, iCols).Font.Bold = True
            workSheet.Cells(2, iCols).Font.Size = 10
            workSheet.Cells(2, iCols).Font.Name = "ARIAL"
        Next
        ' Columns 1 to 6 merge rows 1 and 2 vertically so each descriptive caption spans both
        ' header rows; the merged cell keeps the top-left value, which is the blank row-1 text.
        workSheet.Range(workSheet.Cells(1, 1), workSheet.Cells(2, 1)).Merge()
        workSheet.Range(workSheet.Cells(1, 1), workSheet.Cells(2, 1)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 1), workSheet.Cells(2, 1)).VerticalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 2), workSheet.Cells(2, 2)).Merge()
        workSheet.Range(workSheet.Cells(1, 2), workSheet.Cells(2, 2)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 2), workSheet.Cells(2, 2)).VerticalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 3), workSheet.Cells(2, 3)).Merge()
        workSheet.Range(workSheet.Cells(1, 3), workSheet.Cells(2, 3)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 3), workSheet.Cells(2, 3)).VerticalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 4), workSheet.Cells(2, 4)).Merge()
        workSheet.Range(workSheet.Cells(1, 4), workSheet.Cells(2, 4)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 4), workSheet.Cells(2, 4)).VerticalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 5), workSheet.Cells(2, 5)).Merge()
        workSheet.Range(workSheet.Cells(1, 5), workSheet.Cells(2, 5)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 5), workSheet.Cells(2, 5)).VerticalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 6), workSheet.Cells(2, 6)).Merge()
        workSheet.Range(workSheet.Cells(1, 6), workSheet.Cells(2, 6)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 6), workSheet.Cells(2, 6)).VerticalAlignment = eaConsta2.xlCenter

        ' Each month name in row 1 is merged across its UN and MONTO columns: Enero covers 7–8,
        ' Febrero 9–10, and so on up to Diciembre at 29–30.
        workSheet.Range(workSheet.Cells(1, 7), workSheet.Cells(1, 8)).Merge()
        workSheet.Range(workSheet.Cells(1, 7), workSheet.Cells(1, 8)).HorizontalAlignment = eaConsta2.xlCenter
        workSheet.Range(workSheet.Cells(1, 9), workSheet.Cells(1, 10)).Merge()
        workSheet.Range(workSheet.Cells(1, 9), workSheet.Cells(1, 10)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 11), workSheet.Cells(1, 12)).Merge()
        workSheet.Range(workSheet.Cells(1, 11), workSheet.Cells(1, 12)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 13), workSheet.Cells(1, 14)).Merge()
        workSheet.Range(workSheet.Cells(1, 13), workSheet.Cells(1, 14)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 15), workSheet.Cells(1, 16)).Merge()
        workSheet.Range(workSheet.Cells(1, 15), workSheet.Cells(1, 16)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 17), workSheet.Cells(1, 18)).Merge()
        workSheet.Range(workSheet.Cells(1, 17), workSheet.Cells(1, 18)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 19), workSheet.Cells(1, 20)).Merge()
        workSheet.Range(workSheet.Cells(1, 19), workSheet.Cells(1, 20)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 21), workSheet.Cells(1, 22)).Merge()
        workSheet.Range(workSheet.Cells(1, 21), workSheet.Cells(1, 22)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 23), workSheet.Cells(1, 24)).Merge()
        workSheet.Range(workSheet.Cells(1, 23), workSheet.Cells(1, 24)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 25), workSheet.Cells(1, 26)).Merge()
        workSheet.Range(workSheet.Cells(1, 25), workSheet.Cells(1, 26)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 27), workSheet.Cells(1, 28)).Merge()
        workSheet.Range(workSheet.Cells(1, 27), workSheet.Cells(1, 28)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 29), workSheet.Cells(1, 30)).Merge()
        workSheet.Range(workSheet.Cells(1, 29), workSheet.Cells(1, 30)).HorizontalAlignment = eaConsta2.xlCenter

        ' The two total columns merge vertically and wrap their text so the long captions fit the
        ' column width.
        workSheet.Range(workSheet.Cells(1, 31), workSheet.Cells(2, 31)).Merge()
        workSheet.Range(workSheet.Cells(1, 31), workSheet.Cells(2, 31)).WrapText = True
        workSheet.Range(workSheet.Cells(1, 31), workSheet.Cells(2, 31)).HorizontalAlignment = eaConsta2.xlCenter

        workSheet.Range(workSheet.Cells(1, 32), workSheet.Cells(2, 32)).Merge()
        workSheet.Range(workSheet.Cells(1, 32), workSheet.Cells(2, 32)).WrapText = True
        workSheet.Range(workSheet.Cells(1, 32), workSheet.Cells(2, 32)).HorizontalAlignment = eaConsta2.xlCenter
        '--
        Dim i As Long = 0
        Dim j As Long = 0
        Dim k As Long = 0
        Dim col As Long = 0
        Dim total_sum_col As Long = 0
        Dim codigo_total As String = ""
        Dim codigo_agrupa As String = ""

        ' Data starts on sheet row 3, just below the two header rows; k always points at the next
        ' free sheet row and j counts processed records for the progress label.
        j = 1
        k = 3

        Dim codigo_actual As String = ""
        codigo_total = ""
        codigo_agrupa = ""

        ' Rows are read through DefaultView, so any sort or filter already set on that view
        ' decides the order, and grouping depends on it.
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1

            j = j + 1
            ' Grouping only joins consecutive rows: rows with the same Campo10 share a sheet row
            ' only if they come next to each other, so the data must arrive ordered by Campo10.
            If codigo_agrupa.Equals(dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo10")) Then


            Else
                ' A new group writes its six descriptive fields (Campo1 to Campo6) into columns 1
                ' to 6 of a fresh sheet row.
                codigo_agrupa = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo10")
                workSheet.Cells(k, 1) = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo1")
                workSheet.Cells(k, 2) = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo2")
                workSheet.Cells(k, 3) = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo3")
                workSheet.Cells(k, 4) = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo4")
                workSheet.Cells(k, 5) = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo5")
                workSheet.Cells(k, 6) = dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo6")
                ' k moves forward only when a new group starts, so every later row of the same
                ' group reuses the same sheet row.
                k = k + 1

            End If
            ' k - 1 is the sheet row of the current group, whether it was just opened or carried
            ' over from earlier records.
            total_sum_col = k - 1
            ' The month number in Campo7 picks the column pair: month 1 gives 1*2+5 = 7 (G) and 8
            ' (H); month 3 gives 11 (K) and 12 (L); month 12 gives 29 (AC) and 30 (AD). Campo7
            ' must be 1 to 12 for the values to land in the month columns.
            col = Val(dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo7")) * 2 + 5


            ' Campo8 fills the UN column of that month. A later record for the same group and
            ' month overwrites the cell instead of adding to it.
            workSheet.Cells(total_sum_col, col) = (dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo8"))
            ' The MONTO column always sits one to the right of the UN column, at month*2+6.
            col = Val(dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo7")) * 2 + 6
            workSheet.Cells(total_sum_col, col) = (dsEx.Tables("detalle").DefaultView(CType(i, Integer)).Item("Campo9"))
            ' Total quantity sums the twelve UN columns G, I, K … AC of the current row; for sheet
            ' row 3 it begins "=(G3 + I3 + K3".
            codigo_total = "=(G" + total_sum_col.ToString + " + I" + total_sum_col.ToString + " + K" + total_sum_col.ToString + " + M" + total_sum_col.ToString + " + O" + total_sum_col.ToString _
            + " + Q" + total_sum_col.ToString + " + S" + total_sum_col.ToString + " + U" + total_sum_col.ToString + " + W" + total_sum_col.ToString + " + Y" + total_sum_col.ToString _
            + " + AA" + total_sum_col.ToString + " + AC" + total_sum_col.ToString + ")"

            ' Total amount sums the twelve MONTO columns H, J, L … AD of the same row the same
            ' way.
            codigo_actual = "=(H" + total_sum_col.ToString + " + J" + total_sum_col.ToString + " + L" + total_sum_col.ToString + " + N" + total_sum_col.ToString + " + P" + total_sum_col.ToString _
            + " + R" + total_sum_col.ToString + " + T" + total_sum_col.ToString + " + V" + total_sum_col.ToString + " + X" + total_sum_col.ToString + " + Z" + total_sum_col.ToString _
            + " + AB" + total_sum_col.ToString + " + AD" + total_sum_col.ToString + ")"
            ' The formulas are rewritten for every record of a group, but they always refer to the
            ' same row, so the result matches writing them once per group.
            workSheet.Cells(total_sum_col, 31) = codigo_total
            workSheet.Cells(total_sum_col, 32) = codigo_actual

            ' j starts at 1 and is raised before use, so the first record reports "2"; the label
            ' therefore always runs one ahead of the records done.
            labelProgreso.Text = "Procesando " & j & " de " & ProgressBar1.Maximum & " registros"
            ' j - 1 equals i + 1, so the bar reaches exactly Maximum, the row count, on the last
            ' record and never goes past it.
            ProgressBar1.Value = j - 1
        Next
        ' Excel is shown before SaveAs, so the user sees the finished sheet while it is saved to
        ' the chosen path.
        panelProgreso.Visible = False
        'hacemos el libro visible
        workSheet.Application.Visible = True
        'Grabamos el libro en un archivo
        workSheet.SaveAs(fileName)

    End Sub

    ''' <summary>
    ''' Prepares a text box value for insertion between single quotes: Nothing gives an empty
    ''' string, otherwise surrounding spaces are trimmed and each single quote is doubled.
    ''' </summary>
    Private Function TextoSQL(ByVal valor As String) As String
        If valor Is Nothing Then
            Return ""
        End If
        ' For example " O'Neil " becomes "O''Neil", which SQL reads back as the literal O'Neil
        ' inside quotes.
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condiciones and condiciones2 from the range boxes. For each criterion both bounds
    ''' give a closed range, only the lower bound gives &gt;=, only the upper gives &lt;=, and two
    ''' empty boxes add nothing. Every fragment starts with AND and ends with a space, so fragments
    ''' chain without extra separators.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condiciones2 = ""
        ' Both bounds filled, for example 001 and 005, gives "AND S.NUMSUCURSAL >= '001' AND
        ' S.NUMSUCURSAL <= '005' ", and the same text with S2 in the second string.
        If tb_d_sucursal.Text.Trim.Length <> 0 And tb_h_sucursal.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSQL(tb_d_sucursal.Text) & "'" & " AND S.NUMSUCURSAL <= '" & TextoSQL(tb_h_sucursal.Text) & "' "
            condiciones2 = condiciones2 & "AND S2.NUMSUCURSAL >= '" & TextoSQL(tb_d_sucursal.Text) & "'" & " AND S2.NUMSUCURSAL <= '" & TextoSQL(tb_h_sucursal.Text) & "' "


        End If

        ' Lower bound only gives an open range upward from the typed value.
        If tb_d_sucursal.Text.Trim.Length <> 0 And tb_h_sucursal.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSQL(tb_d_sucursal.Text) & "' "
            condiciones2 = condiciones2 & "AND S2.NUMSUCURSAL >= '" & TextoSQL(tb_d_sucursal.Text) & "' "
        End If

        ' Upper bound only gives an open range up to and including the typed value.
        If tb_d_sucursal.Text.Trim.Length = 0 And tb_h_sucursal.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextoSQL(tb_h_sucursal.Text) & "' "
            condiciones2 = condiciones2 & "AND S2.NUMSUCURSAL <= '" & TextoSQL(tb_h_sucursal.Text) & "' "
        End If


        ' Client ranges use alias C in the first string and CL2 in the second, so the aliases
        ' differ per criterion and do not always follow the "name plus 2" pattern.
        If tb_d_cliente.Text.Trim.Length <> 0 And tb_h_cliente.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMCLIENTE >= '" & TextoSQL(tb_d_cliente.Text) & "'" & " AND C.NUMCLIENTE <= '" & TextoSQL(tb_h_cliente.Text) & "' "
            condiciones2 = condiciones2 & "AND CL2.NUMCLIENTE >= '" & TextoSQL(tb_d_cliente.Text) & "'" & " AND CL2.NUMCLIENTE <= '" & TextoSQL(tb_h_cliente.Text) & "' "

        End If

        If tb_d_cliente.Text.Trim.Length <> 0 And tb_h_cliente.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND C.NUMCLIENTE >= '" & TextoSQL(tb_d_cliente.Text) & "' "
            condiciones2 = condiciones2 & "AND CL2.NUMCLIENTE >= '" & TextoSQL(tb_d_cliente.Text) & "' "
        End If

        If tb_d_cliente.Text.Trim.Length = 0 And tb_h_cliente.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND C.NUMCLIENTE <= '" & TextoSQL(tb_h_cliente.Text) & "' "
            condiciones2 = condiciones2 & "AND CL2.NUMCLIENTE <= '" & TextoSQL(tb_h_cliente.Text) & "' "
        End If

        ' Seller ranges use VE and VE2.
        If tb_d_vendedor.Text.Trim.Length <> 0 And tb_h_vendedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & TextoSQL(tb_d_vendedor.Text) & "'" & " AND VE.NUMVENDEDOR <= '" & TextoSQL(tb_h_vendedor.Text) & "' "
            condiciones2 = condiciones2 & "AND VE2.NUMVENDEDOR >= '" & TextoSQL(tb_d_vendedor.Text) & "'" & " AND VE2.NUMVENDEDOR <= '" & TextoSQL(tb_h_vendedor.Text) & "' "

        End If

        If tb_d_vendedor.Text.Trim.Length <> 0 And tb_h_vendedor.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & TextoSQL(tb_d_vendedor.Text) & "' "
            condiciones2 = condiciones2 & "AND VE2.NUMVENDEDOR >= '" & TextoSQL(tb_d_vendedor.Text) & "' "
        End If

        If tb_d_vendedor.Text.Trim.Length = 0 And tb_h_vendedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR <= '" & TextoSQL(tb_h_vendedor.Text) & "' "
            condiciones2 = condiciones2 & "AND VE2.NUMVENDEDOR <= '" & TextoSQL(tb_h_vendedor.Text) & "' "
        End If



        ' Brand ranges use MC and MC2; the two date bounds get no fragment here and reach the
        ' query only as separate FechaCadena arguments.
        If tb_d_marca.Text.Trim.Length <> 0 And tb_h_marca.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND MC.NUMMARCA >= '" & TextoSQL(tb_d_marca.Text) & "'" & " AND MC.NUMMARCA <= '" & TextoSQL(tb_h_marca.Text) & "' "
            condiciones2 = condiciones2 & "AND MC2.NUMMARCA >= '" & TextoSQL(tb_d_marca.Text) & "'" & " AND MC2.NUMMARCA <= '" & TextoSQL(tb_h_marca.Text) & "' "
        End If

        If tb_d_marca.Text.Trim.Length <> 0 And tb_h_marca.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND MC.NUMMARCA >= '" & TextoSQL(tb_d_marca.Text) & "' "
            condiciones2 = condiciones2 & "AND MC2.NUMMARCA >= '" & TextoSQL(tb_d_marca.Text) & "' "
        End If

        If tb_d_marca.Text.Trim.Length = 0 And tb_h_marca.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND MC.NUMMARCA <= '" & TextoSQL(tb_h_marca.Text) & "' "
            condiciones2 = condiciones2 & "AND MC2.NUMMARCA <= '" & TextoSQL(tb_h_marca.Text) & "' "
        End If

        ' Supplier fragments begin with a space before AND, which only adds whitespace and changes
        ' nothing in the resulting condition.
        If tb_d_proveedor.Text.Trim.Length <> 0 And tb_h_proveedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND PR.NUMPROVEEDOR >= '" & TextoSQL(tb_d_proveedor.Text) & "'" & " AND PR.NUMPROVEEDOR <= '" & TextoSQL(tb_h_proveedor.Text) & "' "
            condiciones2 = condiciones2 & " AND PR2.NUMPROVEEDOR >= '" & TextoSQL(tb_d_proveedor.Text) & "'" & " AND PR2.NUMPROVEEDOR <= '" & TextoSQL(tb_h_proveedor.Text) & "' "
        End If

        If tb_d_proveedor.Text.Trim.Length <> 0 And tb_h_proveedor.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND PR.NUMPROVEEDOR >= '" & TextoSQL(tb_d_proveedor.Text) & "' "
            condiciones2 = condiciones2 & " AND PR2.NUMPROVEEDOR >= '" & TextoSQL(tb_d_proveedor.Text) & "' "
        End If

        If tb_d_proveedor.Text.Trim.Length = 0 And tb_h_proveedor.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND PR.NUMPROVEEDOR <= '" & TextoSQL(tb_h_proveedor.Text) & "' "
            condiciones2 = condiciones2 & " AND PR2.NUMPROVEEDOR <= '" & TextoSQL(tb_h_proveedor.Text) & "' "
        End If

    End Sub

    ''' <summary>
    ''' Checks each range in turn (branch, client, seller, dates, brand, supplier). The first range
    ''' whose lower bound is above its upper bound shows a message, moves focus to that upper box
    ''' and returns False; ranges with an empty side are never checked.
    ''' </summary>
    Function Validaciones() As Boolean

        If tb_d_sucursal.Text.Trim.Length <> 0 And tb_h_sucursal.Text.Trim.Length <> 0 Then
            ' Bounds are compared as strings, character by character, so "9" counts as greater
            ' than "10" and the range 9 to 10 is rejected, matching the quoted text comparison
            ' built in ArmarCondicion.
            If tb_d_sucursal.Text > tb_h_sucursal.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                tb_h_sucursal.Focus()
                Return False
            End If
        End If
        If tb_d_cliente.Text.Trim.Length <> 0 And tb_h_cliente.Text.Trim.Length <> 0 Then
            If tb_d_cliente.Text > tb_h_cliente.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                tb_h_cliente.Focus()
                Return False
            End If
        End If
        If tb_d_vendedor.Text.Trim.Length <> 0 And tb_h_vendedor.Text.Trim.Length <> 0 Then
            If tb_d_vendedor.Text > tb_h_vendedor.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                tb_h_vendedor.Focus()
                Return False
            End If
        End If

        ' Dates are checked only when both have text, and compared as dates through FechaDate, so
        ' equal dates pass.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate = True Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        If tb_d_marca.Text.Trim.Length <> 0 And tb_h_marca.Text.Trim.Length <> 0 Then
            If tb_d_marca.Text > tb_h_marca.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                tb_h_marca.Focus()
                Return False
            End If
        End If

        If tb_d_proveedor.Text.Trim.Length <> 0 And tb_h_proveedor.Text.Trim.Length <> 0 Then
            If tb_d_proveedor.Text > tb_h_proveedor.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                tb_h_proveedor.Focus()
                Return False
            End If
        End If

        ' Reached only when no range is inverted; every range with an empty bound passes.
        Return True

    End Function

    ''' <summary>
    ''' When a branch box loses focus after validation, funcion.descripcion_rango receives the box,
    ''' its label, the number column, the table, the description expression and EmpCodigo, and its
    ''' returned text goes to Mensaje.
    ''' </summary>
    Private Sub tb_d_sucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucursal.Validated
        Mensaje(funcion.descripcion_rango(tb_d_sucursal, lbl_d_sucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub tb_h_sucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_sucursal.Validated
        Mensaje(funcion.descripcion_rango(tb_h_sucursal, lbl_h_sucursal, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tb_d_cliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_cliente.Validated
        ' Client descriptions here join the trimmed APELLIDO and NOMBRE with two spaces between
        ' them.
        Mensaje(funcion.descripcion_rango(tb_d_cliente, lbl_d_cliente, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub tb_h_cliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_cliente.Validated

        Mensaje(funcion.descripcion_rango(tb_h_cliente, lbl_h_cliente, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub tb_d_vendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_vendedor.Validated

        ' Seller boxes look up NUMVENDEDOR in VENDEDOR and describe it by DESVENDEDOR, the same
        ' column as the '*' lookup.
        Mensaje(funcion.descripcion_rango(tb_d_vendedor, lbl_d_vendedor, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub tb_h_vendedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_vendedor.Validated

        Mensaje(funcion.descripcion_rango(tb_h_vendedor, lbl_h_vendedor, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub tb_d_sucursal9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub MonedaPredeterminada()
    End Sub

    Private Sub MonedaCotizacion()
    End Sub

    Private Sub DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Arrow links for the lower brand bound: up goes back to the second date, down to the upper
    ''' brand bound.
    ''' </summary>
    Private Sub tb_d_marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_marca.KeyDown
        Select Case e.KeyCode

            Case 38
                Fecha2.Focus()                      'Flecha hacia arriba
                e.Handled = True
            Case 40
                tb_h_marca.Focus()                  'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    Private Sub tb_h_marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_marca.KeyDown
        Select Case e.KeyCode

            Case 38 'Flecha hacia arriba
                tb_d_marca.Focus()
                e.Handled = True
            Case 40
                tb_d_proveedor.Focus()              'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    Private Sub tb_d_proveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_d_proveedor.KeyDown
        Select Case e.KeyCode

            Case 38 'Flecha hacia arriba
                tb_h_marca.Focus()
                e.Handled = True
            Case 40
                tb_h_proveedor.Focus()              'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down from the last field wraps to the first branch box, closing the arrow cycle that
    ''' tb_d_sucursal_KeyDown opens upward.
    ''' </summary>
    Private Sub tb_h_proveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb_h_proveedor.KeyDown
        Select Case e.KeyCode

            Case 38 'Flecha hacia arriba
                tb_d_proveedor.Focus()
                e.Handled = True
            Case 40
                tb_d_sucursal.Focus()               'Flecha hacia abajo
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Same filter as the other range boxes, except the '*' lookup sits inside the Else branch, so
    ''' it runs only for allowed characters; the result is the same, because a rejected '*' was
    ''' already zeroed.
    ''' </summary>
    Private Sub tb_d_marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_marca.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_h_marca.Focus()
            End If
            If numeroascii = 42 Then        '---------------------------------Marca Desde
                Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
                Select Case Campo_clave_tablas
                    Case 0
                    Case Else
                        tb_d_marca.Tag = CType(Campo_clave_tablas, String)
                        tb_d_marca.Text = Campo_numero_tablas
                        lbl_d_marca.Text = Campo_descripcion_tablas
                End Select

                numeroascii = 0
            End If
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper brand bound; Enter moves on to the lower supplier bound.
    ''' </summary>
    Private Sub tb_h_marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_marca.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_d_proveedor.Focus()
            End If
            If numeroascii = 42 Then        '---------------------------------Marca Hasta
                Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
                Select Case Campo_clave_tablas
                    Case 0
                    Case Else
                        tb_h_marca.Tag = CType(Campo_clave_tablas, String)
                        tb_h_marca.Text = Campo_numero_tablas
                        lbl_h_marca.Text = Campo_descripcion_tablas
                End Select

                numeroascii = 0
            End If
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub tb_d_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_d_proveedor.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                tb_h_proveedor.Focus()
            End If
            If numeroascii = 42 Then        '---------------------------------Proveedor Desde
                ' Supplier lookup describes each row by trimmed NOMBRE, a space and trimmed
                ' APELLIDO, and returns NUMPROVEEDOR, the column ArmarCondicion filters on.
                Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
                Select Case Campo_clave_tablas
                    Case 0
                    Case Else
                        tb_d_proveedor.Tag = CType(Campo_clave_tablas, String)
                        tb_d_proveedor.Text = Campo_numero_tablas
                        lbl_d_proveedor.Text = Campo_descripcion_tablas
                End Select

                numeroascii = 0
            End If
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Last field of the Enter chain: Enter moves focus to the Mostrar button, so the whole form
    ''' can be filled and the report run from the keyboard.
    ''' </summary>
    Private Sub tb_h_proveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_h_proveedor.KeyPress
        Dim numeroascii As Short
        numeroascii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(numeroascii)) = 0 Then
            numeroascii = 0
        Else
            If numeroascii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If numeroascii = 42 Then        '---------------------------------Proveedor Hasta
            Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
            Select Case Campo_clave_tablas
                Case 0
                Case Else
                    tb_h_proveedor.Tag = CType(Campo_clave_tablas, String)
                    tb_h_proveedor.Text = Campo_numero_tablas
                    lbl_h_proveedor.Text = Campo_descripcion_tablas
            End Select

            numeroascii = 0
        End If
        If numeroascii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Supplier descriptions use the same NOMBRE-then-APELLIDO expression as the supplier lookup,
    ''' so typed and looked-up numbers show the same label text.
    ''' </summary>
    Private Sub tb_d_proveedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_proveedor.Validated
        Mensaje(funcion.descripcion_rango(tb_d_proveedor, lbl_d_proveedor, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", EmpCodigo), Nothing)
    End Sub

    Private Sub tb_h_proveedor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_proveedor.Validated
        Mensaje(funcion.descripcion_rango(tb_h_proveedor, lbl_h_proveedor, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO)", EmpCodigo), Nothing)
    End Sub
    ''' <summary>
    ''' Brand boxes look up NUMMARCA in MARCA and describe it by DESMARCA, the same column as the
    ''' '*' lookup.
    ''' </summary>
    Private Sub tb_d_marca_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_marca.Validated
        Mensaje(funcion.descripcion_rango(tb_d_marca, lbl_d_marca, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo), Nothing)
    End Sub

    Private Sub tb_h_marca_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_marca.Validated
        Mensaje(funcion.descripcion_rango(tb_h_marca, lbl_h_marca, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo), Nothing)
    End Sub

    Private Sub tb_d_sucursal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_sucursal.TextChanged

    End Sub

    Private Sub tb_h_proveedor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_proveedor.TextChanged

    End Sub

    Private Sub tb_d_marca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_marca.TextChanged

    End Sub

    Private Sub tb_h_marca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_h_marca.TextChanged

    End Sub

    Private Sub tb_d_proveedor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_d_proveedor.TextChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb_cliente.CheckedChanged

    End Sub
End Class
End Namespace
