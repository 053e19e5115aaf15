' Collects header data and a list of transfer remissions, then prints them as a form report, ten
' detail lines per page. Each remission number picked in TextBox6 (typed or found with the '*'
' search) leaves its key in TextBox6.Tag, and the Add button passes it to CargarDetalle.
' CargarDetalle merges that remission's container lines into dtDescripcion, which is shown in
' dgDetalle and handed to the report. The destination comes either from a branch code in TextBox2,
' with its city and department looked up, or from the company name typed into TextBox3, depending
' on RadioButton1. Window state and the two gradient colours are read from ElriVo.xml when the
' form is built and written back when it closes.
Imports System.Xml
Namespace Stock
Partial Public Class SENACSA
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Source of the detail rows for one transfer; CargarDetalle asks it for the rows of the key
    ''' held in TextBox6.Tag.
    ''' </summary>
    Dim SentTransferencias As New SentTransferencias.TransferenciasBalanceado
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtDescripcion holds the merged lines of every remission added so far. It is bound to
    ''' dgDetalle and passed whole to the report, and its row count both caps further additions and
    ''' sets the page count.
    ''' </summary>
    Private dtCodigo, dtDescripcion As DataTable
    Private tipo As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' MakeTable must run before anything reads dtDescripcion, and Limpiar needs the controls
        ' that InitializeComponent creates.
        MakeTable()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent()
        ConfiguracionProduccion()


    End Sub

    ''' <summary>
    ''' Repaints with the new gradient and records the colour names, which _Closing later writes to
    ''' the settings file; Color1 and Color2 are filled only here.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. An empty client rectangle, as when the form is minimized,
    ''' makes the brush constructor throw, and the empty Catch then skips that paint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try

            Using b As Drawing.Drawing2D.LinearGradientBrush = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

                e.Graphics.FillRectangle(b, Me.ClientRectangle)
            End Using
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is sized to the client rectangle, so the whole form is repainted on every
    ''' resize; otherwise strips of the old gradient would stay visible.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. A missing file or a missing configuration/Usuario
    ''' section throws, and since this runs from New, the form is then not created. Only "add"
    ''' elements are read, and each needs a key attribute.
    ''' </summary>
    Private Sub Configuraciones()

        Dim ThisExe As System.Reflection.Assembly
        ThisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String = ThisExe.Location
        Dim path As String = file
        ' Only the folder of the running assembly is kept, so the settings file is looked for
        ' beside the executable rather than in the current working directory.
        path = System.IO.Path.GetDirectoryName(file)
        Dim fi As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(fi.FullName)
        ' Children that are not "add" elements, such as XML comments (named "#comment"), are
        ' passed over by the name test below.
        For Each oNodo As XmlNode In xDoc.Item("configuration").Item("Usuario")
            If oNodo.Name = "add" Then
                ' Each form uses three keys: its Name alone, plus Name & "Color1" and Name &
                ' "Color2". For a form named SENACSA these would be SENACSA, SENACSAColor1 and
                ' SENACSAColor2.
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only "1" maximizes; any other value, "0" included, gives a normal window. A
                    ' matching entry without a value attribute throws here.
                    If oNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName with a name it does not know gives a colour whose ARGB
                    ' components are all zero.
                    TopLeftColor.Color = System.Drawing.Color.FromName(oNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If


                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(oNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same file and overwrites the value of the three keys
    ''' for this form. Only entries already present are updated, because nothing is added, so a
    ''' missing key stays missing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ThisExe As System.Reflection.Assembly
        ThisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String = ThisExe.Location
        Dim path As String = file
        path = System.IO.Path.GetDirectoryName(file)
        Dim fi As New System.IO.FileInfo(path & "\ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(fi.FullName)
        For Each oNodo As XmlNode In xDoc.Item("configuration").Item("Usuario")
            If oNodo.Name = "add" Then
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window is also stored as "0" and so reopens as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    oNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole loaded document is written back to the path it was read from.
        xDoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Colour names last chosen in the two colour pickers, kept for _Closing.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Closes the form on Esc (character 27). Texto attaches it to the form's KeyPress with
    ''' AddHandler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then

            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Returns the entry fields to their starting state; TextBox4 is the one field given a default.
    ''' Called from New and again from Load.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = "AVIAR"
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Fecha1.Text = ""
        Label4.Text = ""
        Label8.Text = ""
        Fecha1.ResetText()

        ' Exactly one destination field is editable: TextBox2 (branch code) while RadioButton1 is
        ' checked, otherwise TextBox3 (free text).
        If RadioButton1.Checked = True Then
            TextBox2.Enabled = True
            TextBox3.Enabled = False
        Else
            TextBox2.Enabled = False
            TextBox3.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Load-time setup that runs after Limpiar: it gives dtDescripcion a fresh, empty table and
    ''' fills the fields that have defaults.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        ' MakeTable replaces dtDescripcion with a new table named "dtDescripcion", the name that
        ' MakeDataStyle maps its grid style to.
        MakeTable()
        cmdUltimo.Text = "&Agregar >>"
        ' The origin address is looked up from the current SucCodigo rather than typed, and
        ' ImprimirComprobante requires it to be non-blank.
        TextBox8.Text = funcion.Descripcion_Tabla("DIRECCION", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Fecha1.Text = Now.ToShortDateString

        Tool1.SetToolTip(cmdImprimir, "Se imprime el formulario")
        Tool1.SetToolTip(cmdUltimo, "Se agrega un registro a la lista")
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label7.ForeColor = System.Drawing.Color.IndianRed

        ' Load normally runs once per form instance, so Esc is wired only once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub SENACSA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Texto()
        ' The leading spaces are only for display; RadioButton2_CheckedChanged trims them off
        ' before copying the name into TextBox3.
        Label1.Text = "      " & EmpDescripcion
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Switching destination mode clears every destination field, including the looked-up city
    ''' (TextBox9), the department (TextBox10) and the branch name (Label4).
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label4.Text = ""
        If RadioButton1.Checked = True Then
            TextBox2.Enabled = True
            TextBox3.Enabled = False
        Else
            TextBox2.Enabled = False
            TextBox3.Enabled = True
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label4.Text = ""
        If RadioButton1.Checked = True Then
            TextBox2.Enabled = True
            TextBox3.Enabled = False
        Else
            ' The trimmed Label1 text equals EmpDescripcion, so the direct call to
            ' TextBox3_Validated matches the company branch and fills TextBox9 and TextBox10 right
            ' away. It is called with Nothing arguments, which that handler does not read.
            TextBox3.Text = Label1.Text.Trim
            TextBox2.Enabled = False
            TextBox3.Enabled = True
            TextBox3_Validated(Nothing, Nothing)

        End If
    End Sub

    ''' <summary>
    ''' Follows the lookup chain from the branch key in TextBox2.Tag: branch to its CODZONA, then
    ''' the zone's CODCIUDAD, then that city's CODDEPARTAMENTO. The city and department names go
    ''' into TextBox9 and TextBox10. Go by the code for the local names: cod_dep holds the city code
    ''' and ciu holds the department code.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdImprimir, TextBox2, Label4, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        Dim ciu, cod_zona, cod_dep, cod_suc As Integer
        ' Validamos los codigos y acortamos transacciones.
        If TextBox2.Text <> "" Then
            ciu = 0 : cod_zona = 0 : cod_dep = 0
            cod_zona = 0 : cod_dep = 0
            cod_zona = funcion.Descripcion_Tabla("CODZONA", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
            cod_dep = funcion.Descripcion_Tabla("CODCIUDAD", "ZONA", "CODZONA", cod_zona, EmpCodigo)
            ciu = funcion.Descripcion_Tabla("CODDEPARTAMENTO", "CIUDAD", "CODCIUDAD", cod_dep, EmpCodigo)
            TextBox9.Text = funcion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "CODCIUDAD", cod_dep, EmpCodigo)
            TextBox10.Text = funcion.Descripcion_Tabla("DESDEPARTAMENTO", "DEPARTAMENTO", "CODDEPARTAMENTO", ciu, EmpCodigo)
        Else
            'valor destino
            cod_zona = 0 : cod_dep = 0
            ciu = 0
        End If

    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox4. '*' opens a branch search whose result comes back through the
    ''' shared Campo_*_tablas values; "0" means nothing was picked, and the Tag then keeps its old
    ''' key. Unlike the other fields, this one does not filter keys against StringCadena.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            ' Marking '*' as handled keeps it out of the text box.
            e.Handled = True
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only in free-text mode. If the text equals the company name, the locality is taken from
    ''' EMPRESA and the department is set to "CENTRAL". Any other text leaves TextBox9 and TextBox10
    ''' blank after the mode switch, so printing then stops at the TextBox9 check.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Enabled = True Then
            If TextBox3.Text = "" Then
                Mensaje("No puede estas en blanco")
            Else
                If TextBox3.Text = EmpDescripcion Then
                    TextBox9.Text = funcion.Descripcion_Tabla("LOCALIDAD", "EMPRESA", "CODEMPRESA", EmpCodigo, EmpCodigo)
                    TextBox10.Text = "CENTRAL"
                End If

            End If
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)

        ' Any character not found in StringCadena is zeroed and swallowed. This includes '*' and
        ' Enter, so the search and Enter navigation below work only if StringCadena contains them.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' Enter goes to the Add button when a number is present. With the field empty it goes
            ' to Print, ending the entry of remissions.
            If tecla = 13 Then
                If TextBox6.Text <> "" Then
                    cmdUltimo.Focus()
                Else
                    cmdImprimir.Focus()

                End If
            End If
        End If

        If tecla = 42 Then
            ' Searches transfers of the two voucher types selected by NUMTIPOCOMPRO, with the
            ' company appended to the filter. The description column is the transfer date in SQL
            ' Server style 103 (dd/mm/yyyy), so Label8 ends up holding a date, with origin and
            ' destination branch names shown alongside.
            Buscar_Tabla("TRANFERENCIA T INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO ", "CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103)",
                         "CODTRANSFERENCIA", "NUMTRANSFERENCIA",
                         "Buscar Remisiones", "(CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '75') or CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '315')) " & "  AND T.CODEMPRESA=", "", "", "S.DESSUCURSAL", "ORIGEN", "SD.DESSUCURSAL", "DESTINO", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas

            End If
            tecla = 0

        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' When the search has put a date in Label8, the existence check is narrowed to transfers with
    ''' that number on that date or in that date's year. A typed number with no date is checked by
    ''' number alone.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text <> "" Then
            If Label8.Text <> "" Then
                ' validar numtransferencia, fecha y año

                If funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", " (FECHATRANSFERENCIA = '" & Label8.Text & "' OR  YEAR(FECHATRANSFERENCIA) = " & CDate(Label8.Text).Year & ") AND NUMTRANSFERENCIA", TextBox6.Text, EmpCodigo) = 0 Then

                    Mensaje("Número de comprobante no existe")
                End If
            Else
                If funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox6.Text, EmpCodigo) = 0 Then
                    Mensaje("Número de comprobante no existe")
                End If
            End If
            ' Runs after the existence check in both cases, using the same key, date and number
            ' columns as the search.
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdImprimir, TextBox6, Label8, "CODTRANSFERENCIA", "TRANFERENCIA", "CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "NUMTRANSFERENCIA", EmpCodigo))
        End If

    End Sub

    ''' <summary>
    ''' The first remission is added with no checks. Later ones are refused when dtDescripcion
    ''' already has 10 or more merged lines, or when the same number text is already in ListBox1.
    ''' Both refusals clear TextBox6, which is what skips the add further down.
    ''' </summary>
    Private Sub cmdAGREGAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        If TextBox6.Text <> "" Then
            If ListBox1.Items.Count = 0 Then
                CargarDetalle()
                ' CargarDetalle clears TextBox6 when the transfer has no detail rows, so this
                ' re-check keeps such a remission out of ListBox1.
                If TextBox6.Text <> "" Then ListBox1.Items.Add(TextBox6.Text)
                TextBox6.Text = ""
                TextBox6.Tag = 0
                Label8.Text = ""
            Else
                ' The cap counts merged lines, not remissions. Three remissions that give 10
                ' distinct product and container lines block a fourth, while remissions that
                ' repeat existing lines do not raise the count. A first remission with 12 lines is
                ' still accepted.
                If dtDescripcion.Rows.Count >= 10 Then
                    Mensaje("No se puede agregar mas comprobantes. Solo es posible agregar 10 Comprobantes")
                    TextBox6.Text = ""
                    TextBox6.Tag = 0
                    Label8.Text = ""
                End If

                For i As Integer = 0 To ListBox1.Items.Count - 1
                    ' Duplicates are judged only by the number text, so the same number from a
                    ' different date is also refused.
                    If ListBox1.Items.Item(i) = TextBox6.Text Then
                        Mensaje("Este Comprobante ya fue agregado")
                        TextBox6.Text = ""
                        TextBox6.Tag = 0
                        Label8.Text = ""
                        Exit For
                    End If
                Next
                If TextBox6.Text <> "" Then
                    CargarDetalle()
                    If TextBox6.Text <> "" Then ListBox1.Items.Add(TextBox6.Text)
                    TextBox6.Text = ""
                    TextBox6.Tag = 0
                    Label8.Text = ""
                End If
            End If
        Else
            Mensaje("Seleccione un Comprobante")
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Fetches the detail rows of the transfer whose key is in TextBox6.Tag, converted with Val,
    ''' and merges them into dtDescripcion keyed on Codigo plus Envase. The Finally block rebinds
    ''' the grid even after the early Exit Sub or an exception; with no Catch, any exception still
    ''' propagates afterwards.
    ''' </summary>
    Sub CargarDetalle()

        Try
            Dim dt As DataTable

            dt = SentTransferencias.DsRecorrerDetalle2(Val(TextBox6.Tag))
            If dt.Rows.Count = 0 Then
                Mensaje("No se puede agregar este comprobante porque no posee envases.")
                TextBox6.Text = ""
                TextBox6.Tag = 0
                Label8.Text = ""
                Exit Sub
            End If

            Dim fila As DataRow 'se usara para capturar los datos
            Dim vLin, vCantEnvase, pos, bandera As Integer
            Dim vCanEnv, cp As Decimal
            '--------------------------------------------------------------
            If dtDescripcion.Rows.Count = 0 Then
                'PrimeraVez
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' Lin numbers lines from 1, so after Add the new row sits at index vLin - 1.
                    ' With 2 rows, vLin is 3 and the new row is Rows(2).
                    vLin = dtDescripcion.Rows.Count + 1
                    fila = dtDescripcion.NewRow
                    fila("Lin") = vLin
                    dtDescripcion.Rows.Add(fila)
                    dtDescripcion.Rows(vLin - 1)("Codigo") = dt.Rows(i).Item("CODIGO")
                    dtDescripcion.Rows(vLin - 1)("Descripcion") = dt.Rows(i).Item("DESCRIPCION")
                    dtDescripcion.Rows(vLin - 1)("LOTE") = dt.Rows(i).Item("LOTE")
                    dtDescripcion.Rows(vLin - 1)("Cantidad") = dt.Rows(i).Item("CANTIDAD")
                    dtDescripcion.Rows(vLin - 1)("Envase") = dt.Rows(i).Item("DESENVASE")
                    vCantEnvase = dt.Rows(i).Item("CANTIDADENVASE")
                    dtDescripcion.Rows(vLin - 1)("CantidadEnvase") = vCantEnvase
                    dtDescripcion.Rows(vLin - 1)("Numero") = dt.Rows(i).Item("NUMERO")
                Next
            Else
                '-------------------------------------------
                pos = 0
                bandera = 0
                ' Here incoming rows are matched against all lines, including ones added earlier
                ' in this same loop. On the first load above, by contrast, two rows with the same
                ' code and container stay as separate lines.
                For i As Integer = 0 To dt.Rows.Count - 1
                    For j As Integer = 0 To dtDescripcion.Rows.Count - 1
                        ' A miss resets the flags on every pass, and Exit For stops at the first
                        ' match so later misses cannot clear it.
                        If dtDescripcion.Rows(j)("Codigo") = dt.Rows(i)("CODIGO") And dtDescripcion.Rows(j)("Envase") = dt.Rows(i)("DESENVASE") Then
                            bandera = 1
                            pos = j
                            cp = dtDescripcion.Rows(j)("Cantidad")
                            vCanEnv = dtDescripcion.Rows(j)("CantidadEnvase")
                            Exit For
                        Else
                            bandera = 0
                            pos = 0
                            cp = 0
                            vCanEnv = 0
                        End If
                    Next
                    If bandera > 0 Then
                        ' Merging adds the quantities and appends the references. Existing
                        ' Cantidad 5, CantidadEnvase 2, Numero "101", plus an incoming row with 3,
                        ' 1 and "205", gives 8, 3 and "101 , 205". LOTE is joined the same way.
                        dtDescripcion.Rows(pos)("Cantidad") = cp + dt.Rows(i)("CANTIDAD")
                        vCantEnvase = dt.Rows(i).Item("CANTIDADENVASE")
                        dtDescripcion.Rows(pos)("CantidadEnvase") = vCanEnv + vCantEnvase
                        dtDescripcion.Rows(pos)("Numero") = dtDescripcion.Rows(pos)("Numero") & " , " & dt.Rows(i)("NUMERO")
                        dtDescripcion.Rows(pos)("LOTE") = dtDescripcion.Rows(pos)("LOTE") & " , " & dt.Rows(i)("LOTE")
                    Else
                        vLin = dtDescripcion.Rows.Count + 1
                        fila = dtDescripcion.NewRow
                        fila("Lin") = vLin
                        dtDescripcion.Rows.Add(fila)
                        dtDescripcion.Rows(vLin - 1)("Codigo") = dt.Rows(i).Item("CODIGO")
                        dtDescripcion.Rows(vLin - 1)("Descripcion") = dt.Rows(i).Item("DESCRIPCION")
                        dtDescripcion.Rows(vLin - 1)("LOTE") = dt.Rows(i).Item("LOTE")
                        dtDescripcion.Rows(vLin - 1)("Cantidad") = dt.Rows(i).Item("CANTIDAD")
                        dtDescripcion.Rows(vLin - 1)("Envase") = dt.Rows(i).Item("DESENVASE")
                        vCantEnvase = dt.Rows(i).Item("CANTIDADENVASE")
                        dtDescripcion.Rows(vLin - 1)("CantidadEnvase") = vCantEnvase
                        dtDescripcion.Rows(vLin - 1)("Numero") = dt.Rows(i).Item("NUMERO")
                    End If

                Next

            End If
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = dtDescripcion
        End Try
    End Sub

    ''' <summary>
    ''' Every column except Lin is typed String, so merged sums are stored as text and read back as
    ''' Decimal in CargarDetalle. The order in which columns are added does not affect the grid;
    ''' MakeDataStyle sets the displayed order.
    ''' </summary>
    Private Sub MakeTable()

        dtDescripcion = New DataTable("dtDescripcion")
        Dim Pro1 As New DataColumn("Lin", GetType(Long))
        Dim Pro2 As New DataColumn("Codigo", GetType(String))
        Dim Pro3 As New DataColumn("Descripcion", GetType(String))
        Dim Pro4 As New DataColumn("LOTE", GetType(String))
        Dim Pro5 As New DataColumn("Cantidad", GetType(String))
        Dim Pro6 As New DataColumn("Envase", GetType(String))
        Dim Pro7 As New DataColumn("CantidadEnvase", GetType(String))
        Dim Pro8 As New DataColumn("Numero", GetType(String))
        dtDescripcion.Columns.Add(Pro1)
        dtDescripcion.Columns.Add(Pro3)
        dtDescripcion.Columns.Add(Pro4)
        dtDescripcion.Columns.Add(Pro2)
        dtDescripcion.Columns.Add(Pro5)
        dtDescripcion.Columns.Add(Pro6)
        dtDescripcion.Columns.Add(Pro7)
        dtDescripcion.Columns.Add(Pro8)
    End Sub
    ''' <summary>
    ''' Rebuilt on each CargarDetalle call. The style applies only while the bound table's name is
    ''' "dtDescripcion", and columns without a style, such as Lin, are not shown.
    ''' </summary>
    Private Sub MakeDataStyle()
        'Creamos un DataGridTableStyle
        Dim MiEstiloDG As New DataGridTableStyle
        'Le Pasamos como nombre el de la tabla que controla
        MiEstiloDG.MappingName = "dtDescripcion"
        'El color Alternativo
        MiEstiloDG.AlternatingBackColor = Color.LightGray
        'Evitamos que apliquemos un sort a los datos de una columna.
        MiEstiloDG.AllowSorting = False

        Dim MiColumnaEstilo As New DataGridTextBoxColumn
        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "Codigo"
        MiColumnaEstilo.HeaderText = "Producto"
        ' A width of 0 keeps the product code in the style without showing it.
        MiColumnaEstilo.Width = 0
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)

        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "DESCRIPCION"
        MiColumnaEstilo.HeaderText = "Producto"
        ' The description width follows the form's width at the moment the detail is loaded, not
        ' any later resize.
        MiColumnaEstilo.Width = Me.Width - 700
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)

        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "LOTE"
        MiColumnaEstilo.HeaderText = "Lote nº"
        MiColumnaEstilo.Width = 60
        MiColumnaEstilo.Alignment = HorizontalAlignment.Left
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)

        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "CANTIDAD"
        MiColumnaEstilo.HeaderText = "Cantidad"
        MiColumnaEstilo.Width = 80
        MiColumnaEstilo.Alignment = HorizontalAlignment.Right
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)


        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "ENVASE"
        MiColumnaEstilo.HeaderText = "Envase"
        MiColumnaEstilo.Width = 150
        MiColumnaEstilo.Alignment = HorizontalAlignment.Right
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)

        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "CANTIDADENVASE"
        MiColumnaEstilo.HeaderText = "Cant Envases"
        MiColumnaEstilo.Width = 80
        MiColumnaEstilo.Alignment = HorizontalAlignment.Right
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)

        MiColumnaEstilo = New DataGridTextBoxColumn
        MiColumnaEstilo.MappingName = "NUMERO"
        MiColumnaEstilo.HeaderText = "Remisión"
        MiColumnaEstilo.Width = 180
        MiColumnaEstilo.Alignment = HorizontalAlignment.Right
        MiEstiloDG.GridColumnStyles.Add(MiColumnaEstilo)

        MiEstiloDG.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clearing first is needed because this runs on every add, and the collection refuses a
        ' second style with the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(MiEstiloDG)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus along the entry order TextBox1, Fecha1, TextBox2, TextBox4, TextBox5,
    ''' TextBox6. As with TextBox6, Enter must be in StringCadena to get past the filter.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Fecha1.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' In free-text mode Enter jumps straight to TextBox4, just as it does from TextBox2.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox4.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox5.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox6.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox6.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ImprimirComprobante()
    End Sub
    ''' <summary>
    ''' Checks the required fields in screen order and stops at the first blank one, moving focus to
    ''' it. Only the destination field that matches the radio choice is required. An empty detail
    ''' table is not checked: it gives 0 pages, so after the dialogs nothing is printed.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If TextBox1.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            TextBox1.Focus()
            Exit Sub

        End If
        If RadioButton1.Checked = True Then
            If TextBox2.Text = "" Then
                Mensaje("Rellene los campos. No puede estar en blanco.")
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            If TextBox3.Text = "" Then
                Mensaje("Rellene los campos. No puede estar en blanco.")
                TextBox3.Focus()
                Exit Sub
            End If
        End If


        If Fecha1.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            Fecha1.Focus()
            Exit Sub

        End If

        If TextBox4.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            TextBox4.Focus()
            Exit Sub

        End If
        If TextBox5.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            TextBox5.Focus()
            Exit Sub

        End If
        If TextBox8.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            TextBox8.Focus()
            Exit Sub
        End If
        If TextBox9.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            TextBox9.Focus()
            Exit Sub

        End If
        If TextBox10.Text = "" Then
            Mensaje("Rellene los campos. No puede estar en blanco.")
            TextBox10.Focus()
            Exit Sub

        End If

        Dim valor As String
        If MsgBox("¿Desea imprimir los Comprobantes ingresados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Impresión de Remisiones SENACSA") = MsgBoxResult.Yes Then
            reporte = New Reportes.ImpFormularioSENACSA
            Dim Imprimir As New System.Drawing.Printing.PrintDocument
            Dim desgeneral As String = ""

            ' The destination printed is the typed text in free-text mode, or the branch name from
            ' Label4 when a branch code is present.
            If TextBox2.Text = "" Then
                desgeneral = TextBox3.Text
            Else
                desgeneral = Label4.Text
            End If

            ' Joins the remission numbers as "101, 205"; with an empty list, valor stays Nothing.
            For i As Integer = 0 To ListBox1.Items.Count - 1
                If i = 0 Then
                    valor = ListBox1.Items(i)
                Else
                    valor = valor & ", " & ListBox1.Items(i)
                End If


            Next
            Dim paginas As Integer
            ' One page per started block of ten lines: 23 lines gives 2.3, rounded up to 3 pages,
            ' and exactly 10 lines gives 1.
            paginas = Math.Ceiling(dtDescripcion.Rows.Count / 10)
            PrintDialog1 = New PrintDialog
            PrintDialog1.Document = Imprimir
            PrintDialog1.AllowSomePages = True
            PrintDialog1.UseEXDialog = True
            ' The printer dialog is shown once for all pages. On Cancel the loop still builds each
            ' page's data source but prints nothing.
            Dim Result As DialogResult = PrintDialog1.ShowDialog
            For p As Integer = 0 To paginas - 1
                ' The whole table goes with every page, along with the page number p + 1.
                reporte.SetDataSource(informe.ImpFormularioSENACSA2023(dtDescripcion, TextBox1.Text.Trim, Fecha1.Text, desgeneral, TextBox4.Text.Trim, TextBox5.Text.Trim, TextBox8.Text.Trim, TextBox9.Text.Trim, TextBox10.Text.Trim, valor, p + 1))
                If Result = Windows.Forms.DialogResult.OK Then
                    reporte.PrintOptions.PrinterName = PrintDialog1.PrinterSettings.PrinterName

                    reporte.PrintToPrinter(1, False, 0, 0)
                End If
            Next
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter goes to TextBox2 even in free-text mode. TextBox2 is then disabled, so Focus fails and
    ''' focus stays on Fecha1.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox2.Focus()
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
