' Windows Forms screen that hands sentProductos a destination folder, the company code, a filter
' fragment and a price-list key, calling Exportartxt (Procesar) or ExportarHtml (ProcesarHtml).
' The constructor loads the gradient colours from an XML file and clears the inputs; Load then
' fills the default branch, price list and folder. ArmarCondicion writes the shared condiciones
' field from the date and branch inputs, and both export paths call it just before exporting.
' TextBox3 shows the price-list number while its Tag carries the code sent to the export. KeyPress
' and KeyDown handlers filter typed characters, move focus with Enter and arrows, and open pickers
' on '*'.
Namespace Stock
Partial Public Class GenerarTxTBalanza

    ''' <summary>
    ''' InitializeComponent must run first because Configuraciones and Limpiar work on the controls
    ''' it creates; Limpiar clears the folder box, which Load later refills from DirDestino.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Configuraciones()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Shared by both export paths; each call gets the current folder, EmpCodigo, condiciones and
    ''' TextBox3.Tag.
    ''' </summary>
    Private sentProductos As New SentProducto.Producto
    Dim keyAscii As Integer
    ''' <summary>
    ''' Rebuilt from scratch by each ArmarCondicion call; stays empty when no date or branch is
    ''' entered.
    ''' </summary>
    Dim condiciones As String
    Dim color1 As String
    Dim color2 As String

#Region "Configuraciones"
    ''' <summary>
    ''' Refresh repaints the form so OnPaintBackground uses the new colours; color1 and color2 keep
    ''' the colour names, which for non-named colours are hex ARGB text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oLinear As System.Drawing.Brush
        Try
            ' ForwardDiagonal runs the blend from the top-left corner to the bottom-right one.
            ' When the client area has zero width or height the brush constructor throws, the
            ' empty Catch swallows it and nothing is painted.
            oLinear = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oLinear, Me.ClientRectangle)
        Catch
        Finally
            ' If the constructor threw, oLinear was never assigned and stays Nothing, so Dispose
            ' is skipped.
            If Not oLinear Is Nothing Then oLinear.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. If the file is missing, Load throws and the
    ''' constructor fails.
    ''' </summary>
    Sub Configuraciones()
        Dim objAssemb As System.Reflection.Assembly
        Dim CurDir As String
        Dim path As String
        objAssemb = System.Reflection.Assembly.GetExecutingAssembly
        CurDir = objAssemb.Location
        path = CurDir
        ' The XML is looked up beside the executing assembly's file, not in the process working
        ' directory.
        path = System.IO.Path.GetDirectoryName(CurDir)
        Dim fi As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        Dim m_objXmlAppNode As System.Xml.XmlNode
        Dim objXmlNode As System.Xml.XmlNode
        doc.Load(fi.FullName)
        '----
        m_objXmlAppNode = doc.Item("configuration").Item("Usuario")

        ' Only "add" children of configuration/Usuario are read; any add node without a key
        ' attribute makes GetNamedItem return Nothing and the Value access throws.
        For Each objXmlNode In m_objXmlAppNode.ChildNodes
            If objXmlNode.Name = "add" Then
                ' A key that appears twice leaves the colour from the last occurrence; unknown
                ' colour names give a Color that is not a known colour.
                If objXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If objXmlNode.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(objXmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    Private Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        FlatTextBox1.ResetText()
    End Sub
    Private Sub TextoControles()
        Me.TopLeftColor.Text = "c"
        Me.BottomRightColor.Text = "c"
        Label2.Text = "Sucursal"
        ' The branch number comes from the table lookup for the current SucCodigo; the description
        ' is fetched only when that number is non-empty.
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        If TextBox1.Text <> "" Then
            Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        End If
        'Lista de Precios
        TextBox3.Text = "2"
        ' Price list defaults to number 2; its code goes into Tag and its description into Label5,
        ' so the export works even if the user never touches this box.
        TextBox3.Tag = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, EmpCodigo)
        Label5.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, EmpCodigo)

        Label4.Text = "Lista Precio"
        Label9.Text = "Desde Fecha"

        Label10.Text = "Hasta Fecha"
        Me.Label11.Text = "Carpeta Destino*"

        Me.GroupBox1.Text = "Opciones"
        Me.ToolTip1.SetToolTip(Me.cmdProcesar, "Procesar los datos")
        Me.ToolTip1.SetToolTip(Me.cmdSalir, "Cancelar la operación actual")
        ' Salir closes the form when Escape (character 27) reaches the form's KeyPress.
        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub
    Private Sub SeleccionarCarpetaDestino()
        Dim nCarpeta As String
        Folder.Description = "Seleccione la carpeta de Destino"
        ' Starting at MyComputer lets the user pick any drive; a cancelled dialog leaves the
        ' folder box unchanged.
        Folder.RootFolder = Environment.SpecialFolder.MyComputer
        Folder.ShowNewFolderButton = True
        If (Folder.ShowDialog() = DialogResult.OK) Then
            nCarpeta = Folder.SelectedPath
            FlatTextBox1.Text = nCarpeta
        End If
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short
        keyAscii = Asc(e.KeyChar)
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "CodigoGenerado"
    Private Sub Generartxtbalansa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextoControles()
        ' Overwrites the blank left by Limpiar with DirDestino, which LostFocus later compares
        ' against.
        FlatTextBox1.Text = DirDestino
        TextBox1.Focus()
    End Sub

    Private Sub Procesar()
        Dim cad As String
        Dim cad2 As String
        ' Only emptiness is checked here; existence of the folder is checked in
        ' FlatTextBox1_Validated.
        If FlatTextBox1.Text = "" Then
            Mensaje("Seleccione carpeta de Destino", Nothing)
            FlatTextBox1.Focus()
            Exit Sub
        End If
        ' Must run before the export so condiciones reflects the current dates and branch.
        ArmarCondicion()
        ' Re-resolves the code from the typed number, since the user may have typed a number
        ' without using the '*' lookup; a blank box keeps the previous Tag.
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, EmpCodigo)
        End If
        cad = "Proceso Realizado Correctamente"

        ' True shows the success message, False shows the no-data message; both branches re-enable
        ' the form.
        If sentProductos.Exportartxt(FlatTextBox1.Text, EmpCodigo, condiciones, TextBox3.Tag) Then
            Me.Enabled = True
            MsgBox(cad, MsgBoxStyle.Information, "Exportar Datos para la Balanza")
        Else
            MsgBox("No existen datos a ser Exportados", MsgBoxStyle.Critical)
            Me.Enabled = True
        End If
    End Sub

    Private Sub ArmarCondicion()
        condiciones = ""
        ' Single quotes are doubled so the text can sit inside SQL string literals; for example
        ' a'b becomes a''b.
        Dim desde As String = Replace(Fecha1.Text.Trim, "'", "''")
        Dim hasta As String = Replace(Fecha2.Text.Trim, "'", "''")
        ' The branch is chosen by FechaCadena but the SQL uses the Text values. The three cases
        ' are mutually exclusive, and when both dates are empty no date clause is added.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The opening parenthesis here is closed by the next line, so the OR between PR.FECGRA
            ' and P.FECGRA stays inside one AND term. 00:00:00 and 23:59:59 make both end days
            ' inclusive.
            condiciones = condiciones & " AND (PR.FECGRA BETWEEN CAST('" & desde & " 00:00:00' AS DATETIME) AND CAST('" & hasta & " 23:59:59' AS DATETIME) "

            condiciones = condiciones & " OR P.FECGRA BETWEEN CAST('" & desde & " 00:00:00' AS DATETIME) AND CAST('" & hasta & " 23:59:59' AS DATETIME)) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            ' Only a start date: matches records from that day's midnight onward in either date
            ' column.
            condiciones = condiciones & " AND (PR.FECGRA >= CAST('" & desde & " 00:00:00 'AS DATETIME) "

            condiciones = condiciones & " OR P.FECGRA >= CAST('" & desde & " 00:00:00'AS DATETIME)) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            ' Only an end date: matches records up to the last second of that day in either date
            ' column.
            condiciones = condiciones & " AND (PR.FECGRA <= CAST('" & hasta & " 23:59:59' AS DATETIME) "

            condiciones = condiciones & " OR P.FECGRA <= CAST('" & hasta & " 23:59:59' AS DATETIME)) "

        End If

        ' The branch filter compares NUMSUCURSAL as text and is added independently of the dates.
        If TextBox1.Text.Trim <> "" Then
            condiciones = condiciones & " AND S.NUMSUCURSAL = '" & Replace(TextBox1.Text.Trim, "'", "''") & "' "
        End If
    End Sub

#End Region

#Region "Funciones"
    Private Sub FlatTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatTextBox1.KeyPress
        Dim kAscii As Short
        kAscii = Asc(e.KeyChar)
        ' Characters not in StringCadena are swallowed by setting kAscii to 0 and marking the
        ' event handled; the same pattern is used by every KeyPress handler below.
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then TextBox1.Focus()
            ' '*' opens the folder picker and is itself suppressed so it never lands in the path.
            If kAscii = 42 Then
                SeleccionarCarpetaDestino()
                e.Handled = True
            End If
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim kAscii As Short
        kAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            ' In the date boxes '*' shows the control's own Mensaje text, and Enter advances to
            ' the next field.
            If kAscii = 42 Then
                Mensaje(Fecha1.Mensaje, Nothing)
            End If
            If kAscii = 13 Then Fecha2.Focus()
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim kAscii As Short
        kAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 42 Then
                Mensaje(Fecha2.Mensaje, Nothing)
            End If
            If kAscii = 13 Then cmdProcesar.Focus()
        End If
        If kAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move through the fields; the date and folder handlers leave e.Handled
    ''' unset, while the branch and price-list handlers set it.
    ''' </summary>
    Private Sub FlatTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlatTextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case Windows.Forms.Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
            Case Windows.Forms.Keys.Down
                FlatTextBox1.Focus()
        End Select
    End Sub
    Private Sub FlatTextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox1.Validated
        If FlatTextBox1.Text = "" Then Exit Sub
        Dim CurDir As Boolean
        ' A non-existent path clears the box and returns focus there; an empty box is left for
        ' Procesar to reject.
        CurDir = System.IO.Directory.Exists(FlatTextBox1.Text)
        If Not CurDir Then
            Mensaje("Directorio no válido", Nothing)
            FlatTextBox1.Text = ""
            FlatTextBox1.Focus()
        End If
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Leaving a date box always reports that control's Mensaje text.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
#End Region

#Region "Procedimientos"
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        ' Procesar runs on the UI thread, so the click returns when the run has finished.
        Procesar()
    End Sub

    Private Sub FlatTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatTextBox1.LostFocus
        ' Any folder other than DirDestino, after trimming, shows a red warning label; returning
        ' to DirDestino hides it.
        If FlatTextBox1.Text.Trim <> DirDestino Then
            Mensaje("Cambio Destino ", Nothing)
            Label1.Text = "Advertencia: Si cambia el destino de su txt puede que la balanzaza no reconozca los productos y sus precios "
            Label1.Visible = True
            Label1.ForeColor = Drawing.Color.Red
        Else
            Label1.Visible = False
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim kAscii As Short
        kAscii = Asc(e.KeyChar)
        ' '*' is only reached if StringCadena contains it, because otherwise kAscii is already 0.
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then Fecha1.Focus()
            If kAscii = 42 Then
                ' After the lookup dialog, a nonzero Campo_clave_tablas means a row was picked;
                ' its key, number and description fill Tag, Text and Label5.
                Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                ' Zeroing kAscii keeps the '*' out of the text box.
                kAscii = 0
            End If

        End If
        If kAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The box and its description label are passed together with the number column, table and
        ' description column, and the result is shown through Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox3, Label5, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label3, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim kAscii As Short
        kAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(kAscii)) = 0 Then
            kAscii = 0
        Else
            If kAscii = 13 Then TextBox3.Focus()
        End If
        ' Same lookup pattern as TextBox3, for branches; the chosen number then feeds the
        ' NUMSUCURSAL filter in ArmarCondicion.
        If kAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            kAscii = 0
        End If
        If kAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Same steps as Procesar but calls ExportarHtml, and disables the form while the export runs.
    ''' </summary>
    Private Sub ProcesarHtml()
        Dim cad As String
        Dim cad2 As String
        If FlatTextBox1.Text = "" Then
            Mensaje("Seleccione carpeta de Destino", Nothing)
            FlatTextBox1.Focus()
            Exit Sub
        End If
        ArmarCondicion()
        If TextBox3.Text.Trim <> "" Then
            TextBox3.Tag = funcion.Descripcion_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox3.Text, EmpCodigo)
        End If
        cad = "Proceso Realizado Correctamente"
        ' Both result branches re-enable the form; if ExportarHtml throws, the form stays
        ' disabled.
        Me.Enabled = False
        If sentProductos.ExportarHtml(FlatTextBox1.Text, EmpCodigo, condiciones, TextBox3.Tag) Then
            Me.Enabled = True
            MsgBox(cad, MsgBoxStyle.Information, "Exportar Datos para la TV")
        Else
            MsgBox("No existen datos a ser Exportados", MsgBoxStyle.Critical)
            Me.Enabled = True
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' ProcesarHtml runs on the UI thread, so the click returns when the run has finished.
        ProcesarHtml()
    End Sub
#End Region
End Class
End Namespace
