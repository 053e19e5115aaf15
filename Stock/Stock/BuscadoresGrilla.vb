' A search dialog that queries a table named by Principal for rows whose chosen column contains
' the typed text, lists them in a DataGrid and hands back the row the user picks. Load sets
' captions from the public fields, restores the saved search mode and gradient colours from
' ElriVo.xml beside the assembly, then runs the first query. Each keypress in TxtBuscar starts
' Timer1, and its tick reruns CargarGrillaRegistros. Moving or clicking in the grid copies the
' current row into private fields that ResultadoBusqueda returns. Closing turns encontrado into OK
' or Cancel and writes the search mode and colours back to the XML file.
Imports Funcion.Cadenas

Namespace stock
Partial Public Class BuscadoresGrilla
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rows from the last query. Texto creates an empty one so handlers that touch it before the
    ''' first query do not fail. Its DefaultView sets the order the grid shows and the count in
    ''' Label2.
    ''' </summary>
    Dim dtResultado As DataTable
#Region "Declaracion de Variable"

    Dim ds As New DataSet
    Dim funcion As New Funcion.Funcion
    Dim Filtro As String
    ''' <summary>
    ''' Set True only by a mouse click on a row with a nonempty CODIGO or by Enter on a current row.
    ''' Closing maps it to DialogResult.
    ''' </summary>
    Dim encontrado As Boolean
    '---------------
    Dim Codigo As String
    ''' <summary>
    ''' Codigo, NumCodigo and Descripcion hold grid columns 0, 1 and 2 of the last row made current,
    ''' clicked or accepted with Enter.
    ''' </summary>
    Dim NumCodigo As String
    Dim Descripcion As String
    ''' <summary>
    ''' Columns 3 to 6 of that row, copied only when the matching opCampo is nonempty. Otherwise
    ''' they keep any earlier value, which starts as Nothing.
    ''' </summary>
    Dim Campo1_clave, Campo2_clave, Campo3_clave, Campo4_clave As String
    ''' <summary>
    ''' While True, making a row current copies the active option's column into TxtBuscar. Up, Down
    ''' and a mouse click set it True, and most keypresses set it False so typed text is not
    ''' overwritten.
    ''' </summary>
    Dim condicion As Boolean = True
    '--------------
    Public Titulo_Buscador As String = ""
    ''' <summary>
    ''' Column expressions for up to four extra columns. A nonempty value shows optCampoN, gives
    ''' CAMPON a width of 70 and is passed to the query. Its Text twin becomes the option caption,
    ''' falling back to the expression in proper case, and is used as the column header.
    ''' </summary>
    Public opCampo1 As String = "", opCampo2 As String = "", opCampo3 As String = "", opCampo4 As String = ""
    Public opCampo1Text As String = "", opCampo2Text As String = "", opCampo3Text As String = "", opCampo4Text As String = ""
    ''' <summary>
    ''' If CodigoTop is empty at the first query, it becomes " TOP 500 " or "DISTINCT TOP 100 " and
    ''' keeps that value afterwards. sentencia_where replaces the default CODEMPRESA condition. A
    ''' nonempty group_by strips MAX and MIN from the filter column.
    ''' </summary>
    Public CodigoTop As String = "", sentencia_where As String = "", group_by As String = "", having As String = "", order_by As String = ""

    ''' <summary>
    ''' OrdenarRegistros overwrites this with " ASC " or " DESC " before each sort.
    ''' </summary>
    Dim OrdenSeleccionado As String = "ASC"
    Dim CampoOrden As String = ""
    Dim Color1, Color2 As String
    ''' <summary>
    ''' If set, its first nonblank letter picks the mode and the text from index 2 on fills the box,
    ''' so "D tornillo" checks opDescripcion and searches "tornillo", and "C 12" checks opCodigo
    ''' with "12".
    ''' </summary>
    Public PrimerasPalabras As String = ""
    Dim PrimeraLetra As String = ""
    ''' <summary>
    ''' Row count of the last query. KeyPress compares it with the view count.
    ''' </summary>
    Dim RegistroTotalCargado As Long
    Dim EsFecha As Boolean
    ''' <summary>
    ''' Checked in Load after PrimerasPalabras, so a True value here overrides the mode that
    ''' PrimerasPalabras chose.
    ''' </summary>
    Dim SelectCodigo, SelectDescripcion As Boolean
    '---------

#End Region
#Region "VARIABLES DE TIPO BuscadorGrilla.ResultadoBuscador"

    ''' <summary>
    ''' Builds a new parametros on each read from the fields set by the last row made current or
    ''' accepted.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim resultado As New parametros
            resultado.CodigoBuscar = Codigo
            resultado.NumeroBuscar = NumCodigo
            resultado.DescripcionBuscar = Descripcion
            resultado.Campo1 = Campo1_clave
            resultado.Campo2 = Campo2_clave
            resultado.Campo3 = Campo3_clave
            resultado.Campo4 = Campo4_clave
            Return resultado
        End Get
    End Property

    ''' <summary>
    ''' The rows picked in the list: the current one and those selected with Ctrl or Shift, as
    ''' CODIGO, NUMCODIGO and DESCRIPCION.
    ''' </summary>
    Public ReadOnly Property Seleccionados() As DataTable
        Get
            Dim tabla As New DataTable("Seleccionados")
            tabla.Columns.Add("CODIGO") : tabla.Columns.Add("NUMCODIGO") : tabla.Columns.Add("DESCRIPCION")
            If dtResultado Is Nothing OrElse dgResultado.DataSource Is Nothing Then Return tabla
            ' Walks the view indices because the grid rows follow DefaultView order. The current
            ' row is added once even when it is not selected, so with row 2 current and rows 0 and
            ' 2 selected, the table gets rows 0 and 2.
            For i As Integer = 0 To dtResultado.DefaultView.Count - 1
                If dgResultado.IsSelected(i) OrElse i = dgResultado.CurrentRowIndex Then
                    tabla.Rows.Add(dgResultado.Item(i, 0).ToString.Trim, dgResultado.Item(i, 1).ToString.Trim, dgResultado.Item(i, 2).ToString.Trim)
                End If
            Next
            Return tabla
        End Get
    End Property
#End Region


#Region "Metodos"

    ''' <summary>
    ''' Color1 and Color2 are set only here and are what Closing writes back. Color.Name gives a hex
    ''' string for colours without a known name, which Funcion.AColor reads back as that colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh repaints the gradient with the new colours before the names are stored for
        ' Closing.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the client area. Any
    ''' exception, such as a zero-size rectangle, is swallowed so painting goes on, and Finally
    ''' disposes the brush if one was made.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim TheBrush As Brush
        Try
            TheBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(TheBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not TheBrush Is Nothing Then
                TheBrush.Dispose()
            End If

        End Try

    End Sub


    ''' <summary>
    ''' Reads configuration/Usuario in ElriVo.xml. Value 1 for BuscarCodigo checks Descripcion,
    ''' value 2 checks Codigo, and any other value leaves both unchanged. There is no Catch, so a
    ''' missing or unreadable file makes Load throw. An add node without a key attribute raises a
    ''' null reference.
    ''' </summary>
    Public Sub Configuraciones()
        Dim executing_assemblyA As System.Reflection.Assembly
        Dim assembly_nameA As String

        Dim pathA As String

        executing_assemblyA = System.Reflection.Assembly.GetExecutingAssembly
        assembly_nameA = executing_assemblyA.Location

        pathA = assembly_nameA
        ' The file is looked for in the folder of the running assembly, not the current directory.
        pathA = System.IO.Path.GetDirectoryName(assembly_nameA)
        Dim fAnsi As New System.IO.FileInfo(pathA & "\" & "ElriVo.xml")
        Dim xmlDoc As System.Xml.XmlDocument
        xmlDoc = New System.Xml.XmlDocument
        xmlDoc.Load(fAnsi.FullName)


        Dim nodo As System.Xml.XmlNode
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        ' Checking an option raises _CheckedChanged, which uses dtResultado, so
                        ' Texto must have run before this.
                        Me.opDescripcion.Checked = True
                    End If
                    If nodo.Attributes.GetNamedItem("value").Value = "2" Then
                        Me.opCodigo.Checked = True
                    End If
                End If


                'CODIGO DE COLOR
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Sets DialogResult before the XML write, then rewrites the same nodes Configuraciones reads.
    ''' The XML write has no Catch, so a failure to load or save the file raises an exception while
    ''' the form is closing.
    ''' </summary>
    Private Sub BuscadoresGrilla_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If encontrado Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Dim executing_assemblyA As System.Reflection.Assembly
        Dim assembly_nameA As String
        Dim pathA As String
        executing_assemblyA = System.Reflection.Assembly.GetExecutingAssembly
        assembly_nameA = executing_assemblyA.Location

        pathA = assembly_nameA
        pathA = System.IO.Path.GetDirectoryName(assembly_nameA)
        Dim fAnsi As New System.IO.FileInfo(pathA & "\" & "ElriVo.xml")
        Dim xmlDoc As System.Xml.XmlDocument
        xmlDoc = New System.Xml.XmlDocument
        xmlDoc.Load(fAnsi.FullName)


        Dim nodo As System.Xml.XmlNode
        For Each nodo In xmlDoc.Item("configuration").Item("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If Me.opDescripcion.Checked Then
                        ' opDescripcion checked saves 1, and any other mode, including an extra
                        ' column, saves 2.
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "2"
                    End If

                End If

                'CODIGO DE COLOR
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Saves the whole document over the file, so other nodes are written back unchanged.
        xmlDoc.Save(fAnsi.FullName)

    End Sub

    ''' <summary>
    ''' Escape on the form itself closes with encontrado False, which gives Cancel.
    ''' </summary>
    Private Sub BuscadoresGrilla_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        Me.Label2.Text = ""
        Me.TxtBuscar.Text = ""
        Me.TxtBuscar.Focus()
        ' Unbinds the grid until CargarGrillaRegistros fills it.
        dgResultado.DataSource = Nothing
    End Sub

    Private Sub Texto()
        dtResultado = New DataTable("dtResultado")
        Me.opCodigo.Text = "&Codigo"
        Me.opDescripcion.Text = "&Descripción"
        CheckBox1.Text = "De&scendente"

        ' With no Titulo_Buscador, the form and grid captions show the table name being searched.
        If Me.Titulo_Buscador = String.Empty Then

            Me.Text = Principal.NombretablaBus
            Me.dgResultado.CaptionText = Principal.NombretablaBus
        Else
            Me.Text = Titulo_Buscador
            Me.dgResultado.CaptionText = Titulo_Buscador

        End If
        If Me.opCampo1.Trim <> "" Then
            If (Me.opCampo1Text.Trim <> "") Then
                Me.optCampo1.Text = StrConv(opCampo1Text, VbStrConv.ProperCase)
            Else
                Me.optCampo1.Text = StrConv(opCampo1.Trim, VbStrConv.ProperCase)
            End If

            Me.optCampo1.Visible = True
        End If

        If Me.opCampo2.Trim <> "" Then
            If (Me.opCampo2Text.Trim <> "") Then
                Me.optCampo2.Text = StrConv(opCampo2Text, VbStrConv.ProperCase)
            Else
                Me.optCampo2.Text = StrConv(opCampo2.Trim, VbStrConv.ProperCase)
            End If
            Me.optCampo2.Visible = True
        End If

        If Me.opCampo3.Trim <> "" Then
            If (Me.opCampo3Text.Trim <> "") Then
                Me.optCampo3.Text = StrConv(opCampo3Text, VbStrConv.ProperCase)
            Else
                Me.optCampo3.Text = StrConv(opCampo3.Trim, VbStrConv.ProperCase)
            End If
            Me.optCampo3.Visible = True
        End If

        If Me.opCampo4.Trim <> "" Then
            If (Me.opCampo4Text.Trim <> "") Then
                Me.optCampo4.Text = StrConv(opCampo4Text, VbStrConv.ProperCase)
            Else
                Me.optCampo4.Text = StrConv(opCampo4.Trim, VbStrConv.ProperCase)
            End If
            Me.optCampo4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The style applies only to a bound table whose TableName is "dtResultado". It fixes the
    ''' column order CODIGO, NUMCODIGO, DESCRIPCION, CAMPO1 to CAMPO4, which is what the indices 0
    ''' to 6 used with dgResultado.Item elsewhere rely on.
    ''' </summary>
    Private Sub MakeStyle()

        Dim TableStyle1 As New DataGridTableStyle()

        TableStyle1.MappingName = "dtResultado"

        TableStyle1.AlternatingBackColor = Color.SkyBlue

        TableStyle1.AllowSorting = False

        Dim Col1a As DataGridTextBoxColumn

        Dim Col1b As New DataGridTextBoxColumn()
        Col1b.MappingName = "CODIGO"
        Col1b.HeaderText = "Codigo"

        ' Width 0 hides CODIGO but keeps it as grid column 0, so its value can still be read and
        ' returned.
        Col1b.Width = 0
        TableStyle1.GridColumnStyles.Add(Col1b)


        Col1b = New DataGridTextBoxColumn()
        Col1b.MappingName = "NUMCODIGO"
        Col1b.HeaderText = "Codigo"
        Col1b.Width = 120
        TableStyle1.GridColumnStyles.Add(Col1b)


        Col1a = New DataGridTextBoxColumn()
        Col1a.MappingName = "DESCRIPCION"
        Col1a.HeaderText = "Descripción"

        ' Each extra column takes 70 from DESCRIPCION, so its width plus the extras stays 410.
        ' With all four set, DESCRIPCION is 130.
        Col1a.Width = 410

        If opCampo1.Trim <> "" Then
            Col1a.Width = Col1a.Width - 70
        End If
        If opCampo2.Trim <> "" Then
            Col1a.Width = Col1a.Width - 70
        End If
        If opCampo3.Trim <> "" Then
            Col1a.Width = Col1a.Width - 70
        End If
        If opCampo4.Trim <> "" Then
            Col1a.Width = Col1a.Width - 70
        End If

        TableStyle1.GridColumnStyles.Add(Col1a)


        Col1b = New DataGridTextBoxColumn()
        Col1b.MappingName = "CAMPO1"
        Col1b.HeaderText = opCampo1Text
        If opCampo1.Trim <> "" Then
            Col1b.Width = 70
        Else
            Col1b.Width = 0
        End If

        TableStyle1.GridColumnStyles.Add(Col1b)

        Col1b = New DataGridTextBoxColumn()
        Col1b.MappingName = "CAMPO2"
        Col1b.HeaderText = opCampo2Text
        If opCampo2.Trim <> "" Then
            Col1b.Width = 70
        Else
            Col1b.Width = 0
        End If
        TableStyle1.GridColumnStyles.Add(Col1b)

        Col1b = New DataGridTextBoxColumn()
        Col1b.MappingName = "CAMPO3"
        Col1b.HeaderText = opCampo3Text
        If opCampo3.Trim <> "" Then
            Col1b.Width = 70
        Else
            Col1b.Width = 0
        End If
        TableStyle1.GridColumnStyles.Add(Col1b)


        Col1b = New DataGridTextBoxColumn()
        Col1b.MappingName = "CAMPO4"
        Col1b.HeaderText = opCampo4Text
        If opCampo4.Trim <> "" Then
            Col1b.Width = 70
        Else
            Col1b.Width = 0
        End If
        TableStyle1.GridColumnStyles.Add(Col1b)


        TableStyle1.SelectionBackColor = Color.Gray
        dgResultado.TableStyles.Clear()
        dgResultado.TableStyles.Add(TableStyle1)
        dgResultado.AllowSorting = False
        dgResultado.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Binds when there are rows. Otherwise it clears the styles and unbinds, and
    ''' CargarGrillaRegistros calls MakeStyle afterwards to add the style again.
    ''' </summary>
    Private Sub Mostrar_datagrid()

        Try

            If (dtResultado.Rows.Count <> 0) Then
                dgResultado.DataSource = dtResultado
                Dim row As Integer = dtResultado.Rows.Count - 1
                Dim cell As New DataGridCell(row, 0)

            Else
                dgResultado.TableStyles.Clear()
                dgResultado.DataSource = Nothing

            End If

        Catch exp As Exception
            MsgBox(exp.ToString)

        End Try
    End Sub

#End Region
#Region "Carga - Bandeja - Codigo - Salir"
    Private Sub BuscadoresGrilla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto creates dtResultado and the captions, Configuraciones restores the mode so the
        ' first query filters on the saved column, and Limpiar empties the box so that query
        ' matches everything.
        Texto()
        Configuraciones()
        Limpiar()

        CargarGrillaRegistros()

        ' Runs after the first query, so the mode and text set here take effect only at the next
        ' query or option change.
        If PrimerasPalabras <> "" Then
            PrimeraLetra = PrimerasPalabras.Trim.Chars(0)

            If PrimeraLetra.Trim.ToUpper = "D" Then
                opDescripcion.Checked = True
                TxtBuscar.Text = PrimerasPalabras.Substring(2)

            ElseIf PrimeraLetra.Trim.ToUpper = "C" Then
                opCodigo.Checked = True
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
            End If
        End If

        If Me.SelectCodigo = True Then
            opCodigo.Checked = True
        ElseIf Me.SelectDescripcion Then
            opDescripcion.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' A right click does nothing. A left click on a cell makes it current and the only selected
    ''' row, which also raises CurrentCellChanged.
    ''' </summary>
    Private Sub dgResultado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResultado.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Return
        End If
        Dim pt As Point = New Point(e.X, e.Y)
        Dim hti As DataGrid.HitTestInfo = dgResultado.HitTest(pt)

        If hti.Type = DataGrid.HitTestType.Cell Then
            dgResultado.CurrentCell = New DataGridCell(hti.Row, hti.Column)
            Dim i As Integer
            For i = 0 To dtResultado.DefaultView.Count - 1
                dgResultado.UnSelect(i)
            Next
            dgResultado.Select(hti.Row)
        End If
        ' Runs for clicks outside a cell too, copying whatever row is current. With no current
        ' row, the fields keep earlier values.
        Dim fila As Integer
        fila = dgResultado.CurrentRowIndex
        If fila >= 0 Then
            Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
            NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
            Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
            If opCampo1.Trim <> "" Then
                Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
            End If
            If opCampo2.Trim <> "" Then
                Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
            End If
            If opCampo3.Trim <> "" Then
                Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
            End If
            If opCampo4.Trim <> "" Then
                Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
            End If

        End If

        ' encontrado follows the copied CODIGO, so a row with an empty code leads to Cancel on
        ' close.
        If Codigo <> "" Then
            encontrado = True
        Else
            encontrado = False
        End If

        condicion = True
        If opCodigo.Checked Then
            Me.TxtBuscar.Text = NumCodigo
        End If
        If opDescripcion.Checked Then
            Me.TxtBuscar.Text = Descripcion
        End If
        If optCampo1.Checked Then
            Me.TxtBuscar.Text = Campo1_clave
        End If
        If optCampo2.Checked Then
            Me.TxtBuscar.Text = Campo2_clave
        End If
        If optCampo3.Checked Then
            Me.TxtBuscar.Text = Campo3_clave
        End If
        If optCampo4.Checked Then
            Me.TxtBuscar.Text = Campo4_clave
        End If
        Me.TxtBuscar.Focus()
    End Sub

    Private Sub TxtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBuscar.TextChanged


    End Sub

    Private Sub dgResultado_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.CurrentCellChanged


        ' Selecting does not clear other selections. Up and Down unselect the previous row first,
        ' and a click unselects all.
        dgResultado.Select(dgResultado.CurrentRowIndex)
        If condicion Then
            If Me.opCodigo.Checked Then
                Me.TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
            End If
            If opDescripcion.Checked Then
                Me.TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
            End If
            If optCampo1.Checked Then
                Me.TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
            End If
            If optCampo2.Checked Then
                Me.TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
            End If
            If optCampo3.Checked Then
                Me.TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
            End If
            If optCampo4.Checked Then
                Me.TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
            End If
        End If
        ' These are always refreshed, even when condicion kept the typed text in the box.
        Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
        NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
        Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
        If opCampo1.Trim <> "" Then
            Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
        End If
        If opCampo2.Trim <> "" Then
            Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
        End If
        If opCampo3.Trim <> "" Then
            Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
        End If
        If opCampo4.Trim <> "" Then
            Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
        End If
        ' Shows the 1-based position, for example "3  de 40" for index 2 in a 40-row view.
        Label2.Text = dgResultado.CurrentRowIndex + 1 & "  de " & dtResultado.DefaultView.Count
        ' Puts the cursor at the end so further typing appends.
        Me.TxtBuscar.SelectionStart = Me.TxtBuscar.Text.Trim.Length
        Me.TxtBuscar.Focus()

    End Sub

    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress

        Dim ch As Short
        ch = Asc(e.KeyChar)
        ' condicion stays True only if it already was, the key code is 8 or 46, and the view still
        ' shows every loaded row. Any other key clears it.
        If Not (condicion And (ch = 8 Or ch = 46) And (dtResultado.DefaultView.Count = RegistroTotalCargado)) Then
            condicion = False
        End If

        ' An asterisk is replaced by an x at the end of the box and the asterisk itself is
        ' discarded.
        If ch = 42 Then  'Presiono el asterisco
            Me.TxtBuscar.AppendText("x")
            Me.TxtBuscar.SelectionStart = Me.TxtBuscar.Text.Trim.Length
            e.Handled = True

        End If

        If ch = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If

        ' A zero character is discarded.
        If ch = 0 Then
            e.Handled = True
        End If
        ' The query runs on the tick, after the key's character has reached the box.
        Timer1.Start()

    End Sub

    ''' <summary>
    ''' Up and Down move the current row without leaving the text box. Both wrap, so Down on index
    ''' 39 of 40 goes to 0 and Up on 0 goes to 39.
    ''' </summary>
    Private Sub TxtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBuscar.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                If dgResultado.CurrentRowIndex = (dtResultado.DefaultView.Count - 1) Then
                    dgResultado.CurrentRowIndex = 0
                Else
                    dgResultado.CurrentRowIndex += 1
                End If
                condicion = True

            Case Keys.Up
                dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                If dgResultado.CurrentRowIndex = 0 Then
                    dgResultado.CurrentRowIndex = dtResultado.DefaultView.Count - 1
                Else
                    dgResultado.CurrentRowIndex -= 1
                End If
                condicion = True
        End Select

        ' Enter with a current row copies it, sets encontrado and closes. With no current row it
        ' closes and encontrado keeps its previous value.
        If e.KeyCode = Keys.Enter Then
            If dgResultado.CurrentRowIndex >= 0 Then
                encontrado = True
                Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
                NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
                Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
                If opCampo1.Trim <> "" Then
                    Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
                End If
                If opCampo2.Trim <> "" Then
                    Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
                End If
                If opCampo3.Trim <> "" Then
                    Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
                End If
                If opCampo4.Trim <> "" Then
                    Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
                End If
                ' Closes whichever form is active, which is this dialog while the text box has
                ' focus.
                Form.ActiveForm.Close()
            Else
                Form.ActiveForm.Close()
            End If

        End If

    End Sub

#End Region

#Region "Rutinas"
    Private Sub MostrarTotalRegistro()

        ' With no current row, CurrentRowIndex is -1, so this shows "0  de N".
        Label2.Text = dgResultado.CurrentRowIndex + 1 & "  de " & dtResultado.DefaultView.Count

    End Sub

    Private Sub OrdenarRegistros()
        ' An empty view is left as it is.
        If dtResultado.DefaultView.Count > 0 Then
            If CheckBox1.Checked Then
                OrdenSeleccionado = " DESC "
            Else
                OrdenSeleccionado = " ASC "
            End If

            ' When several options are checked, the last matching test wins.
            If opCodigo.Checked Then
                CampoOrden = "NUMCODIGO"
            End If
            If opDescripcion.Checked Then
                CampoOrden = "DESCRIPCION"
            End If
            If optCampo1.Checked Then
                CampoOrden = "CAMPO1"
            End If
            If optCampo2.Checked Then
                CampoOrden = "CAMPO2"
            End If
            If optCampo3.Checked Then
                CampoOrden = "CAMPO3"
            End If
            If optCampo4.Checked Then
                CampoOrden = "CAMPO4"
            End If
            ' Gives, for example, " DESCRIPCION  DESC ". After sorting, row 0 is made current and
            ' selected.
            dtResultado.DefaultView.Sort = " " & CampoOrden & " " & OrdenSeleccionado
            If dtResultado.Rows.Count > 0 Then
                dgResultado.CurrentRowIndex = 0
                dgResultado.Select(0)
            End If
            TxtBuscar.Focus()
        End If

    End Sub

    Public Sub CargarGrillaRegistros()
        ' Without a code column configured in Principal, nothing is queried and the grid stays as
        ' it was.
        If Principal.NumCodigoBus = "" Then
            Exit Sub
        End If
        Filtro = ""

        Dim Columna As Integer
        ' Filtro starts with the column of the active option. Columna tells CargarBuscadorGrilla
        ' which one, from 0 for the code to 5 for CAMPO4.
        If opCodigo.Checked Then
            Filtro = Filtro & Principal.NumCodigoBus
            Columna = 0
        End If
        If opDescripcion.Checked Then
            Filtro = Filtro & Principal.DescripcionBus
            Columna = 1
        End If


        If optCampo1.Checked Then
            Filtro = Filtro & opCampo1
            Columna = 2
        End If
        If optCampo2.Checked Then
            Filtro = Filtro & opCampo2
            Columna = 3
        End If
        If optCampo3.Checked Then
            Filtro = Filtro & opCampo3
            Columna = 4
        End If
        If optCampo4.Checked Then
            Filtro = Filtro & opCampo4
            Columna = 5
        End If

        If group_by <> "" Then
            ' Turns an aggregate column such as "MAX(PRECIO)" into "(PRECIO)" for the LIKE test.
            Filtro = Filtro.Replace("MAX", "").Replace("MIN", "")
        End If

        ' Single quotes are doubled, so "o'ring" gives "DESCRIPCION LIKE '%o''ring%' ". Empty text
        ' gives '%%', which matches any non-null value.
        Filtro = Filtro & " LIKE '%" & TxtBuscar.Text.Trim.Replace("'", "''") & "%' "
        If sentencia_where = "" Then
            ' With no sentencia_where, the filter ends in " AND CODEMPRESA = " with nothing after
            ' it. Principal.EmpCodigo is passed to CargarBuscadorGrilla as a separate argument.
            Filtro = Filtro & " AND CODEMPRESA = "
        Else
            Filtro = Filtro & " AND " & sentencia_where
        End If

        If Contiene("DISTINCT", Principal.CodigoBus) Then
            ' Removes DISTINCT from the shared Principal.CodigoBus. Later calls no longer see it
            ' there but still use the CodigoTop set here, so DISTINCT TOP 100 is kept.
            Principal.CodigoBus = Principal.CodigoBus.Replace("DISTINCT", "")
            If CodigoTop = "" Then
                CodigoTop = "DISTINCT TOP 100 "

            End If
        Else
            If CodigoTop = "" Then
                CodigoTop = " TOP 500 "

            End If
        End If
        dtResultado = funcion.CargarBuscadorGrilla(Principal.NombretablaBus, CodigoTop & Principal.CodigoBus, Principal.NumCodigoBus, Principal.DescripcionBus, Principal.EmpCodigo, Columna, Filtro, group_by, having, "", opCampo1, opCampo2, opCampo3, opCampo4)
        ' RegistroTotalCargado is recorded before any view change, for the comparison in KeyPress.
        RegistroTotalCargado = dtResultado.Rows.Count
        Mostrar_datagrid()
        MakeStyle()

        If dtResultado.Rows.Count > 0 Then
            dgResultado.CurrentRowIndex = 0
            dgResultado.Select(0)
        End If


        MostrarTotalRegistro()

        dgResultado.Refresh()
        TxtBuscar.Focus()
    End Sub

    Private Sub BuscadoresGrilla_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' A full repaint redraws the gradient across the new size.
        Me.Refresh()


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        OrdenarRegistros()
        MostrarTotalRegistro()
        ' Selects the box text so the next keystroke replaces it.
        Me.TxtBuscar.SelectionStart = 0
        Me.TxtBuscar.SelectionLength = Len(Me.TxtBuscar.Text.Trim)
    End Sub

    ''' <summary>
    ''' Raised for the option that is unchecked and for the one that is checked, so it runs twice
    ''' per switch. Clearing the box does not requery, since only KeyPress starts Timer1. The grid
    ''' keeps the last rows and is only re-sorted by the new column.
    ''' </summary>
    Private Sub _CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCampo3.CheckedChanged, optCampo4.CheckedChanged, optCampo2.CheckedChanged, optCampo1.CheckedChanged, opCodigo.CheckedChanged, opDescripcion.CheckedChanged

        dtResultado.DefaultView.RowFilter = ""
        TxtBuscar.Text = ""
        MostrarTotalRegistro()

        OrdenarRegistros()


    End Sub

    Private Sub dgResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.DoubleClick
        ' Closes with whatever encontrado the MouseUp of the same clicks left.
        Me.Close()
    End Sub

    Private Sub dgResultado_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgResultado.Navigate

    End Sub

    Private Sub dgResultado_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.Scroll
        ' Keeps focus in the text box so typing goes on searching while scrolling.
        TxtBuscar.Focus()
    End Sub
    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter


    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Reruns the query with the current text, then stops the timer so each start gives one
        ' query.
        CargarGrillaRegistros()
        Timer1.Stop()

    End Sub

    Private Sub TxtBuscar_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBuscar.Validated

    End Sub
#End Region


End Class
End Namespace
