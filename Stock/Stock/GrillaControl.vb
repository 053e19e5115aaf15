' A selection dialog that searches records while the user types and returns the rows the user
' ticks. On load it reads the search mode and two gradient colours from ElriVo.xml beside the
' executing assembly, then labels and shows up to four optional field options. Typing starts
' Timer1, and each tick calls CargarGrillaRegistros. That method builds a LIKE filter on the
' column of the checked option, loads the results from Principal.funcion and binds them to
' DataGridView1 behind a checkbox column. Accept copies the ticked rows into dtResultado and sets
' encontrado. Closing turns encontrado into DialogResult and writes the preferences back to the
' XML.
Imports System.Reflection
Imports System.IO
Imports System.Xml

Namespace Stock
Partial Public Class GrillaControl

    ''' <summary>
    ''' Holds the current search result, bound to the grid; after Accept it is replaced by only the
    ''' ticked rows.
    ''' </summary>
    Public dtResultado As DataTable
    Private ds As New DataSet
    ''' <summary>
    ''' Rebuilt from scratch by MakeTableDT on every CargarSeleccionados call.
    ''' </summary>
    Dim dtSeleccionados As New DataTable
    Dim Filtro As String
    ''' <summary>
    ''' Only Button1_Click sets this True; _Closing maps it to OK, and anything else gives Cancel.
    ''' </summary>
    Dim encontrado As Boolean

    ''' <summary>
    ''' These key fields reach callers only through ResultadoBusqueda.
    ''' </summary>
    Dim Codigo As String
    Dim NumCodigo As String
    Dim Descripcion As String
    Dim Campo1_clave As String
    Dim Campo2_clave As String
    Dim Campo3_clave As String
    Dim Campo4_clave As String
    ''' <summary>
    ''' Updated on every key press in TxtBuscar; see the rule in TxtBuscar_KeyPress.
    ''' </summary>
    Dim condicion As Boolean = False
    Public Titulo_Buscador As String = ""
    ''' <summary>
    ''' Column expressions for the optional fields. A non-blank value makes its option visible and
    ''' becomes the filtered column when that option is checked.
    ''' </summary>
    Public opCampo1 As String = ""
    Public opCampo2 As String = ""
    Public opCampo3 As String = ""
    Public opCampo4 As String = ""
    ''' <summary>
    ''' Captions for the optional options, falling back to the expression. MakeTableDT also uses
    ''' them as column names.
    ''' </summary>
    Public opCampo1Text As String = ""
    Public opCampo2Text As String = ""
    Public opCampo3Text As String = ""
    Public opCampo4Text As String = ""
    Public ConsultaAgregar As String = ""
    Public ConsultaEliminar As String = ""
    Public ConsultaVerificarTabla As String = ""
    ''' <summary>
    ''' Concatenated with no separator in front of Principal.CodigoBus, so any text here must carry
    ''' its own trailing space.
    ''' </summary>
    Public TOP As String = ""
    ''' <summary>
    ''' Prefills the search: a leading D or C picks description or code, and the text from index 2
    ''' on becomes the search text.
    ''' </summary>
    Public PrimerasPalabras As String = ""
    Private PrimeraLetra As String = ""
    ''' <summary>
    ''' When set, this replaces the default CODEMPRESA condition and is appended after " AND ".
    ''' </summary>
    Public sentencia_where As String = ""
    ''' <summary>
    ''' When non-empty, MAX and MIN are stripped from the filter column, so "MAX(PRECIO)" filters on
    ''' "(PRECIO)".
    ''' </summary>
    Public group_by As String = ""
    Public having As String = ""
    Private DatagridGenerado As Byte = 0

    ''' <summary>
    ''' Colour names set by ColorChanged and written back to ElriVo.xml by _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Row count of the last load, compared against the current count in TxtBuscar_KeyPress.
    ''' </summary>
    Dim RegistroTotalCargado As Long
    Dim EsFecha As Boolean

    ''' <summary>
    ''' Set from the BuscarCodigo preference: "2" selects code and "1" selects description.
    ''' </summary>
    Dim selectCodigo As Boolean
    Dim selectDescripcion As Boolean
    Dim elementoBuscado As String = ""
    Dim elementoBuscadoAnt As String = ""

    ''' <summary>
    ''' Gates Timer1_Tick so no query runs until a key press has changed the text; nothing here
    ''' clears it once set.
    ''' </summary>
    Dim empezoBusqueda As Boolean = False

    ''' <summary>
    ''' The form is repainted first so the gradient shows the new colour, then the colour names are
    ''' kept for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws when the rectangle has zero width or height, as when the form is
    ''' minimised, and the empty Catch then skips painting. The brush is always disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally : If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads preferences from ElriVo.xml in the assembly's folder. Only "add" elements directly
    ''' under configuration/Usuario are examined. A missing file, missing section or an add element
    ''' without key or value attributes raises an exception here, and _Load calls this method.
    ''' </summary>
    Sub Configuraciones()

        Dim actual As Assembly = Assembly.GetExecutingAssembly
        Dim strSeleccionado As String = actual.Location
        Dim Ruta As String = strSeleccionado
        Ruta = Path.GetDirectoryName(strSeleccionado)
        Dim fiArchivoConfig As New FileInfo(Ruta & "\ElriVo.xml")

        Dim xmlA As XmlDocument = New XmlDocument
        xmlA.Load(fiArchivoConfig.FullName)

        Dim iElemento As XmlNode
        For Each iElemento In xmlA("configuration")("Usuario")
            If iElemento.Name = "add" Then
                If iElemento.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' Values other than "1" or "2" leave both flags False, so the radio buttons
                    ' keep their designer state.
                    If iElemento.Attributes.GetNamedItem("value").Value = "2" Then selectCodigo = True
                    If iElemento.Attributes.GetNamedItem("value").Value = "1" Then selectDescripcion = True
                End If
                If iElemento.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(iElemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If iElemento.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(iElemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on every close, including Escape. It sets DialogResult from encontrado, then reloads
    ''' ElriVo.xml, updates the mode and colour entries and saves the file over itself.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If encontrado = True Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
        Dim actual As Assembly = Assembly.GetExecutingAssembly
        Dim strSeleccionado As String = actual.Location
        Dim Ruta As String = strSeleccionado
        Ruta = Path.GetDirectoryName(strSeleccionado)
        Dim fiArchivoConfig As New FileInfo(Ruta & "\ElriVo.xml")

        Dim xmlA As XmlDocument = New XmlDocument
        xmlA.Load(fiArchivoConfig.FullName)

        Dim iElemento As XmlNode
        For Each iElemento In xmlA("configuration")("Usuario")
            If iElemento.Name = "add" Then
                If iElemento.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' Any option other than description, including the extra fields, is stored as
                    ' "2", so it reloads as code search.
                    If opDescripcion.Checked = True Then
                        iElemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        iElemento.Attributes.GetNamedItem("value").Value = "2"
                    End If
                End If
                If iElemento.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    iElemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If iElemento.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    iElemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlA.Save(fiArchivoConfig.FullName)

    End Sub

    ''' <summary>
    ''' Escape leaves encontrado False, so _Closing reports Cancel.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Forces a repaint so the gradient is recomputed for the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    Private Sub Limpiar()
        Label2.Text = ""
        DataGridView1.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Creates an empty dtResultado before any search so TxtBuscar_KeyPress can read Rows.Count
    ''' safely. An optional option is shown only when its expression is non-blank, with a
    ''' proper-cased caption, e.g. "PRECIO VENTA" becomes "Precio Venta".
    ''' </summary>
    Private Sub Texto()
        dtResultado = New DataTable("dtResultado")
        opCodigo.Text = "&Codigo"
        opDescripcion.Text = "&Descripción"

        If Titulo_Buscador = String.Empty Then
            Me.Text = Principal.NombretablaBus
        Else
            Me.Text = Titulo_Buscador
        End If

        If opCampo1.Trim() <> "" Then
            If opCampo1Text.Trim() <> "" Then
                optCampo1.Text = StrConv(opCampo1Text, VbStrConv.ProperCase)
            Else
                optCampo1.Text = StrConv(opCampo1.Trim(), VbStrConv.ProperCase)
            End If
            optCampo1.Visible = True
        End If
        If opCampo2.Trim() <> "" Then
            If opCampo2Text.Trim() <> "" Then
                optCampo2.Text = StrConv(opCampo2Text, VbStrConv.ProperCase)
            Else
                optCampo2.Text = StrConv(opCampo2.Trim(), VbStrConv.ProperCase)
            End If
            optCampo2.Visible = True
        End If
        If opCampo3.Trim() <> "" Then
            If opCampo3Text.Trim() <> "" Then
                optCampo3.Text = StrConv(opCampo3Text, VbStrConv.ProperCase)
            Else
                optCampo3.Text = StrConv(opCampo3.Trim(), VbStrConv.ProperCase)
            End If
            optCampo3.Visible = True
        End If
        If opCampo4.Trim() <> "" Then
            If opCampo4Text.Trim() <> "" Then
                optCampo4.Text = StrConv(opCampo4Text, VbStrConv.ProperCase)
            Else
                optCampo4.Text = StrConv(opCampo4.Trim(), VbStrConv.ProperCase)
            End If
            optCampo4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters: preferences load before options are labelled, and the saved mode is applied
    ''' after PrimerasPalabras, so a stored preference overrides the prefix's choice. Each Checked =
    ''' True raises _CheckedChanged, which runs a search.
    ''' </summary>
    Private Sub _Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()
        Texto()

        If PrimerasPalabras <> "" Then
            ' With a D or C prefix the value needs a separator at index 1 and at least two
            ' characters, e.g. "C 0012" searches codes for "0012"; a one-character value makes
            ' Substring(2) throw.
            PrimeraLetra = PrimerasPalabras.Trim()(0)
            If PrimeraLetra.Trim().ToUpper() = "D" Then
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
                opDescripcion.Checked = True
            ElseIf PrimeraLetra.Trim().ToUpper() = "C" Then
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
                opCodigo.Checked = True
            End If
        End If

        If selectCodigo Then
            opCodigo.Checked = True
        ElseIf selectDescripcion Then
            opDescripcion.Checked = True
        End If

        Button1.Text = "Aceptar"
        Me.BringToFront()
        Me.ShowInTaskbar = True
        System.Diagnostics.Debug.Assert(Me.ShowInTaskbar)
        Principal.MostrarEnBarraDeTareas()
    End Sub

    ''' <summary>
    ''' Each edit only restarts Timer1; the query runs on the tick, not on every keystroke.
    ''' </summary>
    Private Sub TxtBuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TxtBuscar.TextChanged
        Timer1.Start()

    End Sub

    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The flag stays True only when it was already True, the key is backspace (8) or character
        ' 46, and the row count still equals RegistroTotalCargado. Otherwise it is cleared. And/Or
        ' do not short-circuit, so dtResultado is always read here.
        If Not ((condicion = True) And ((KeyAscii = 8) Or (KeyAscii = 46)) And (dtResultado.Rows.Count = RegistroTotalCargado)) Then
            condicion = False
        End If

        ' Character 27 is Escape: close as Cancel.
        If KeyAscii = 27 Then
            encontrado = CBool(0)
            Me.Close()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        ' Combines the current text with the pending character, upper-cased, and drops backspace.
        ' Typing "a" into an empty box gives "A", which differs from the empty previous value and
        ' starts searching.
        elementoBuscado = TxtBuscar.Text.Trim & e.KeyChar.ToString.ToUpper
        elementoBuscado = Replace(elementoBuscado, Chr(8), "")
        If elementoBuscado <> elementoBuscadoAnt And Not empezoBusqueda Then
            empezoBusqueda = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down are swallowed so they do not move the caret inside the search box.
    ''' </summary>
    Private Sub TxtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBuscar.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                e.Handled = True
            Case Keys.Up
                e.Handled = True
        End Select

        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    ''' <summary>
    ''' Columns match the grid's non-checkbox columns by position: code, number, description, then
    ''' the four fields. The field columns are renamed to their captions. An empty caption gets a
    ''' default "ColumnN" name when added, but two equal non-empty captions raise a duplicate-name
    ''' exception.
    ''' </summary>
    Private Sub MakeTableDT()
        dtSeleccionados.Dispose()
        dtSeleccionados = New DataTable("dtSeleccionados")
        Dim CodigoCol As DataColumn = New DataColumn("CODIGO")
        Dim NumCodigoCol As DataColumn = New DataColumn("NUMCODIGO")
        Dim DescripcionCol As DataColumn = New DataColumn("DESCRIPCION")
        Dim Campo1Col As DataColumn = New DataColumn("CAMPO1")
        Campo1Col.ColumnName = opCampo1Text

        Dim Campo2Col As DataColumn = New DataColumn("CAMPO2")
        Campo2Col.ColumnName = opCampo2Text

        Dim Campo3Col As DataColumn = New DataColumn("CAMPO3")
        Campo3Col.ColumnName = opCampo3Text

        Dim Campo4Col As DataColumn = New DataColumn("CAMPO4")
        Campo4Col.ColumnName = opCampo4Text

        dtSeleccionados.Columns.Add(CodigoCol)
        dtSeleccionados.Columns.Add(NumCodigoCol)
        dtSeleccionados.Columns.Add(DescripcionCol)
        dtSeleccionados.Columns.Add(Campo1Col)
        dtSeleccionados.Columns.Add(Campo2Col)
        dtSeleccionados.Columns.Add(Campo3Col)
        dtSeleccionados.Columns.Add(Campo4Col)

    End Sub

    ''' <summary>
    ''' Width budget: 90 base plus 150 for NUMCODIGO plus 150 per visible field, with DESCRIPCION
    ''' taking the rest. For example, an 800-wide form with two fields gives 800 − 90 − 150 − 300 =
    ''' 260. CODIGO has width 0, so it is hidden.
    ''' </summary>
    Private Sub MakeStyle()
        Dim TableStyle As New DataGridTableStyle()
        TableStyle.MappingName = "dtResultado"
        TableStyle.AlternatingBackColor = Color.SkyBlue
        TableStyle.AllowSorting = False

        Dim AnchoTitulos As Integer = 90

        Dim cit As New DataGridTextBoxColumn()
        cit.MappingName = "CODIGO"
        cit.HeaderText = "Codigo"
        cit.Width = 0


        Dim cit2 As New DataGridTextBoxColumn()
        cit2.MappingName = "NUMCODIGO"
        cit2.HeaderText = "Codigo"
        cit2.Width = 150
        AnchoTitulos += 150

        Dim CampoC1 As New DataGridTextBoxColumn()
        CampoC1.MappingName = "CAMPO1"
        CampoC1.HeaderText = opCampo1Text
        If opCampo1.Trim() <> "" Then
            CampoC1.Width = 150
            AnchoTitulos += 150
        Else : CampoC1.Width = 0
        End If

        Dim CampoC2 As New DataGridTextBoxColumn()
        CampoC2.MappingName = "CAMPO2"
        CampoC2.HeaderText = opCampo2Text
        If opCampo2.Trim() <> "" Then
            CampoC2.Width = 150
            AnchoTitulos += 150
        Else : CampoC2.Width = 0
        End If

        Dim CampoC3 As New DataGridTextBoxColumn()
        CampoC3.MappingName = "CAMPO3"
        CampoC3.HeaderText = opCampo3Text
        If opCampo3.Trim() <> "" Then
            CampoC3.Width = 150
            AnchoTitulos += 150
        Else : CampoC3.Width = 0
        End If

        Dim CampoC4 As New DataGridTextBoxColumn()
        CampoC4.MappingName = "CAMPO4"
        CampoC4.HeaderText = opCampo4Text
        If opCampo4.Trim() <> "" Then
            CampoC4.Width = 150
            AnchoTitulos += 150
        Else : CampoC4.Width = 0
        End If

        ' campo descripcion
        Dim cit3 As New DataGridTextBoxColumn()
        cit3.MappingName = "DESCRIPCION"
        cit3.HeaderText = "Descripción"
        cit3.Width = Me.Width - AnchoTitulos

        ' Set the table style
        TableStyle.GridColumnStyles.Add(cit)
        TableStyle.GridColumnStyles.Add(cit2)
        TableStyle.GridColumnStyles.Add(cit3)
        TableStyle.GridColumnStyles.Add(CampoC1)
        TableStyle.GridColumnStyles.Add(CampoC2)
        TableStyle.GridColumnStyles.Add(CampoC3)
        TableStyle.GridColumnStyles.Add(CampoC4)

        TableStyle.SelectionBackColor = Color.YellowGreen
        TableStyle.PreferredRowHeight = 20
    End Sub

    ''' <summary>
    ''' The checkbox column is added before any data binding, so it sits at index 0, where
    ''' CargarSeleccionados reads the tick.
    ''' </summary>
    Private Sub Crear_datagrid()
        Try
            Dim Column1 As New DataGridViewCheckBoxColumn
            Column1.HeaderText = "Seleccionar"
            DataGridView1.Columns.Add(Column1)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The checkbox column is created only when the grid has no columns, so later reloads reuse it
    ''' instead of adding another.
    ''' </summary>
    Private Sub Mostrar_datagrid()
        Try
            If DataGridView1.ColumnCount = 0 Then Crear_datagrid()
            DataGridView1.DataSource = dtResultado
            ReadOnlyDatagrid()

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every column except the checkbox one becomes read-only, so ticking is the only edit the user
    ''' can make.
    ''' </summary>
    Sub ReadOnlyDatagrid()
        Dim column As DataGridViewColumn
        For Each column In DataGridView1.Columns
            If TypeOf column Is DataGridViewCheckBoxColumn Then
            Else
                column.ReadOnly = True
            End If
        Next
    End Sub

    Private Sub dgResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    Private Sub dgResultado_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Builds the WHERE text from the checked option and the search box. For example, with code
    ''' checked on column NUMERO and the text "tor nillo", the filter becomes "NUMERO LIKE
    ''' '%tor%nillo%' " plus the AND clause. Spaces become %, so the words must appear in order with
    ''' anything between them. Single quotes are doubled so the text stays inside the literal.
    ''' xCampoOrd (0–5) tells the loader which option was used. The method does nothing while
    ''' NumCodigoBus is empty.
    ''' </summary>
    Public Sub CargarGrillaRegistros()

        If Principal.NumCodigoBus = "" Then Exit Sub

        Filtro = ""
        Dim xCampoOrd As Integer
        If opCodigo.Checked Then
            Filtro = Filtro + Principal.NumCodigoBus
            xCampoOrd = 0
        End If
        If opDescripcion.Checked Then
            Filtro = Filtro + Principal.DescripcionBus
            xCampoOrd = 1
        End If
        If optCampo1.Checked Then
            Filtro = Filtro + opCampo1
            xCampoOrd = 2
        End If
        If optCampo2.Checked Then
            Filtro = Filtro + opCampo2
            xCampoOrd = 3
        End If
        If optCampo3.Checked Then
            Filtro = Filtro + opCampo3
            xCampoOrd = 4
        End If
        If optCampo4.Checked Then
            Filtro = Filtro + opCampo4
            xCampoOrd = 5
        End If

        If group_by <> "" Then
            Filtro = Filtro.Replace("MAX", "").Replace("MIN", "")
        End If
        Filtro = Filtro + " LIKE '%" + TxtBuscar.Text.Trim.Replace("'", "''").Replace(" ", "%") + "%' "

        If sentencia_where = "" Then
            Filtro += " AND CODEMPRESA = "
        Else
            Filtro += " AND " + sentencia_where
        End If

        dtResultado = Principal.funcion.CargarGrillaControl(Principal.NombretablaBus, TOP + Principal.CodigoBus, Principal.NumCodigoBus, Principal.DescripcionBus, Principal.EmpCodigo, xCampoOrd, Filtro, group_by, having, "", opCampo1, opCampo2, opCampo3, opCampo4, opCampo1Text, opCampo2Text, opCampo3Text, opCampo4Text)

        ' Saved so TxtBuscar_KeyPress can tell whether the grid still shows this full load.
        RegistroTotalCargado = dtResultado.Rows.Count

        Mostrar_datagrid()
        MostrarTotalRegistro()

        ' Focus returns to the search box so typing can continue after a reload.
        TxtBuscar.Focus()

    End Sub

    ''' <summary>
    ''' Hands the ConsultaAgregar text to Principal.funcion.GrillaControlInsertar.
    ''' </summary>
    Public Sub AgregarAlaLista()
        Principal.funcion.GrillaControlInsertar(ConsultaAgregar)

    End Sub

    Private Sub MostrarTotalRegistro()
        Label2.Text = CStr(dtResultado.Rows.Count) + " Resultados"
    End Sub

    ''' <summary>
    ''' Copies each row whose cell 0 converts to True into dtSeleccionados. Non-checkbox cells are
    ''' copied by position, so the bound result must have its columns in MakeTableDT's order and no
    ''' more than seven of them. A Nothing cell converts to False, so unticked rows are skipped.
    ''' </summary>
    Public Function CargarSeleccionados() As DataTable
        dtSeleccionados.Clear()
        MakeTableDT()

        For Each dr As DataGridViewRow In DataGridView1.Rows
            If Convert.ToBoolean(dr.Cells(0).Value) Then
                Dim nuevafila As DataRow = dtSeleccionados.NewRow
                Dim i As Integer = 0
                For Each item As DataGridViewCell In dr.Cells
                    If Not TypeOf item Is DataGridViewCheckBoxCell Then
                        nuevafila(i) = item.Value
                        i = i + 1
                    End If
                Next
                dtSeleccionados.Rows.Add(nuevafila)
            End If
        Next
        Return dtSeleccionados

    End Function

    ''' <summary>
    ''' Produces the same table by the same steps as CargarSeleccionados.
    ''' </summary>
    Public Function CargarSeleccionados2() As DataTable
        dtSeleccionados.Clear()
        MakeTableDT()

        For Each dr As DataGridViewRow In DataGridView1.Rows
            If Convert.ToBoolean(dr.Cells(0).Value) Then
                Dim nuevafila As DataRow = dtSeleccionados.NewRow
                Dim i As Integer = 0
                For Each item As DataGridViewCell In dr.Cells
                    If Not TypeOf item Is DataGridViewCheckBoxCell Then
                        nuevafila(i) = item.Value
                        i = i + 1
                    End If
                Next
                dtSeleccionados.Rows.Add(nuevafila)
            End If
        Next
        Return dtSeleccionados

    End Function

    ''' <summary>
    ''' Unchecking the previous option also raises this event. Reacting only to the newly checked
    ''' one gives a single reload per switch.
    ''' </summary>
    Private Sub _CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCampo3.CheckedChanged, optCampo2.CheckedChanged, optCampo4.CheckedChanged, optCampo1.CheckedChanged, _
        opDescripcion.CheckedChanged, opCodigo.CheckedChanged
        Dim opsender As RadioButton = DirectCast(sender, RadioButton)
        If opsender.Checked Then
            If DataGridView1 IsNot Nothing Then
                CargarGrillaRegistros()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A new parametros object is filled on each read from the key fields.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim objparam As New parametros
            objparam.CodigoBuscar = Me.Codigo
            objparam.NumeroBuscar = Me.NumCodigo
            objparam.DescripcionBuscar = Me.Descripcion
            objparam.Campo1 = Me.Campo1_clave
            objparam.Campo2 = Me.Campo2_clave
            objparam.Campo3 = Me.Campo3_clave
            objparam.Campo4 = Me.Campo4_clave
            Return objparam
        End Get
    End Property

    ''' <summary>
    ''' Until a key press sets empezoBusqueda the timer keeps ticking without querying. After one
    ''' search it stops until the next TextChanged restarts it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If empezoBusqueda Then
            If DataGridView1 IsNot Nothing Then
                CargarGrillaRegistros()
            End If
            Timer1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' The ticked rows replace dtResultado before closing, and encontrado = True makes _Closing
    ''' report OK.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.dtResultado = CargarSeleccionados()
        encontrado = True
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        If e.ColumnIndex = 0 Then
        End If
    End Sub

    Private Sub GroupBox3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Enter

    End Sub

    ''' <summary>
    ''' Clicking a cell refreshes the result count label.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        MostrarTotalRegistro()
    End Sub


End Class
End Namespace
