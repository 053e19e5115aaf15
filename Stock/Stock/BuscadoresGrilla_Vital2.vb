' Implements a modal product search window over a data grid that loads rows through
' Funcion.CargarBuscadorGrilla_Vital. Typing in TxtBuscar picks a database column from the checked
' option and starts Timer1, and the tick reloads the grid with that column and text. Arrow keys,
' clicks and F9 move through the rows and copy the current row's values into shared fields that
' ResultadoBusqueda returns. The encontrado flag set along the way decides whether closing reports
' OK or Cancel. The chosen search mode and the two gradient colours are read from ElriVo.xml on
' load and written back on close.
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Namespace Stock
Partial Public Class BuscadoresGrilla_Vital2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the rows currently bound to the grid. Texto creates it empty, and each load replaces
    ''' it, so every sort and filter works on its DefaultView.
    ''' </summary>
    Dim dtResultado As DataTable
    Dim ds As New DataSet
    Dim funcion As New Funcion.Funcion
    Dim Filtro As String
    Dim encontrado As Boolean
    Dim Codigo As String
    Dim NumCodigo As String
    Dim Descripcion As String
    Dim Campo1_clave As String
    Dim Campo2_clave As String
    Dim Campo3_clave As String
    Dim Campo4_clave As String
    ''' <summary>
    ''' When True, moving the grid's current cell copies the selected row's value into TxtBuscar.
    ''' Typing clears it and arrow navigation or a click sets it again, so browsing fills the box
    ''' but does not overwrite text the user is typing.
    ''' </summary>
    Private condicion As Boolean = True
    Public Titulo_Buscador As String = ""
    Public opCampo1 As String = ""
    Public opCampo2 As String = ""
    Public opCampo3 As String = ""
    Public opCampo4 As String = ""
    Public opCampo1Text As String = ""
    Public opCampo2Text As String = ""
    Public opCampo3Text As String = ""
    Public opCampo4Text As String = ""
    ''' <summary>
    ''' Optional preset search: a first character of D or C selects description or code mode, and
    ''' the text from the third character onward is applied as the initial filter on load.
    ''' </summary>
    Public PrimerasPalabras As String = ""
    Dim PrimeraLetra As String = ""
    ''' <summary>
    ''' These clauses are passed unchanged to the loader on every reload, so callers must set them
    ''' before the form loads.
    ''' </summary>
    Public sentencia_where As String = "", group_by As String = "", having As String = "", order_by As String = ""
    Dim OrdenSeleccionado As String = "ASC"
    Dim CampoOrden As String = ""
    'Variables para rescatar los color de fondo del grid
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Row count of the last load. TxtBuscar_KeyPress compares it with the view count to tell
    ''' whether the grid is still showing every loaded row.
    ''' </summary>
    Dim RegistroTotalCargado As Long
    Dim EsFecha As Boolean
    ''' <summary>
    ''' Stores the colour names in Color1 and Color2, the values that the Closing handler writes
    ''' back to the configuration file, and repaints so the gradient follows the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Exit Sub

    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two colour controls. Any
    ''' drawing error is swallowed, such as the exception a zero-size rectangle raises while
    ''' minimised, and the brush is disposed in Finally either way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground _
    (ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Try
            myBrush = New Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, _
             Me.TopLeftColor.Color, _
             Me.BottomRightColor.Color, _
             Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in ElriVo.xml, located in the folder of
    ''' the executing assembly. BuscarCodigo set to 1 checks the description option and 2 checks the
    ''' code option; any other value leaves the designer default. The colour keys are resolved by
    ''' name with Color.FromName. A missing file or element makes Load or the indexer throw here.
    ''' </summary>
    Public Sub Configuraciones()
        Dim folder As Reflection.Assembly
        Dim FileConfig As System.IO.FileInfo
        folder = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = folder.Location
        Dim fileName As String = ruta
        fileName = System.IO.Path.GetDirectoryName(ruta)
        FileConfig = New System.IO.FileInfo(fileName & "\ElriVo.xml")
        Dim docu As New Xml.XmlDocument
        docu.Load(FileConfig.FullName)
        Dim ChildNode As Xml.XmlNode
        Dim data As String

        ' The indexers return Nothing when an element is absent, so the With block needs both
        ' configuration and Usuario to exist.
        With docu("configuration")("Usuario")

            For Each ChildNode In .ChildNodes

                If ChildNode.Name = "add" Then
                    If ChildNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                        If ChildNode.Attributes.GetNamedItem("value").Value = "1" Then
                            opDescripcion.Checked = True
                        End If
                        If ChildNode.Attributes.GetNamedItem("value").Value = "2" Then
                            opCodigo.Checked = True
                        End If
                    End If
                    If ChildNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                        TopLeftColor.Color = Color.FromName(ChildNode.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                    If ChildNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                        BottomRightColor.Color = Color.FromName(ChildNode.Attributes.GetNamedItem("value").Value.ToString)
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sets DialogResult from encontrado, so the caller sees OK only if a row was last captured as
    ''' found. It then rewrites the same XML entries with the current mode (1 for description, 2
    ''' otherwise) and the colour names held in Color1 and Color2, and saves the file.
    ''' </summary>
    Private Sub BuscadoresGrilla_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ChildNode As Xml.XmlNode
        If encontrado Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Dim folder As Reflection.Assembly
        Dim FileConfig As System.IO.FileInfo
        folder = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = folder.Location
        Dim fileName As String = ruta
        fileName = System.IO.Path.GetDirectoryName(ruta)
        FileConfig = New System.IO.FileInfo(fileName & "\ElriVo.xml")
        Dim docu As New Xml.XmlDocument
        docu.Load(FileConfig.FullName)
        With docu("configuration")("Usuario")
            For Each ChildNode In .ChildNodes

                If ChildNode.Name = "add" Then
                    If ChildNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                        If opDescripcion.Checked Then
                            ChildNode.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            ChildNode.Attributes.GetNamedItem("value").Value = "2"
                        End If
                    End If
                    If ChildNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                        ChildNode.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If ChildNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                        ChildNode.Attributes.GetNamedItem("value").Value = Color2
                    End If
                End If
            Next
        End With
        docu.Save(FileConfig.FullName)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Escape at form level cancels: encontrado is cleared before closing, so the Closing handler
    ''' reports Cancel.
    ''' </summary>
    Private Sub BuscadoresGrilla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Clearing TxtBuscar raises TxtBuscar_TextChanged, which starts Timer1. A reload therefore
    ''' follows on the next tick.
    ''' </summary>
    Private Sub Limpiar()
        Label2.Text = ""
        TxtBuscar.Text = ""
        TxtBuscar.Focus()
        dgResultado.DataSource = Nothing
        Exit Sub

    End Sub
    ''' <summary>
    ''' Prepares captions before any data loads. It creates the empty dtResultado that the
    ''' CheckedChanged handlers need if Configuraciones toggles an option, and it sets the window
    ''' and grid caption from Titulo_Buscador or, when that is empty, from Principal.NombretablaBus.
    ''' </summary>
    Private Sub Texto()
        dtResultado = New DataTable("dtResultado")
        opCodigo.Text = "&Codigo"
        opDescripcion.Text = "&Descripción"
        CheckBox1.Text = "De&scendente"

        'Titulo buscador
        If Titulo_Buscador = String.Empty Then
            Me.Text = Principal.NombretablaBus
            dgResultado.CaptionText = Principal.NombretablaBus
        Else
            Me.Text = Titulo_Buscador
            dgResultado.CaptionText = Titulo_Buscador
        End If
        'Nombre campo 1
        If opCampo1.Trim <> "" Then
            If opCampo1Text.Trim <> "" Then
                optCampo1.Text = StrConv(opCampo1Text, vbProperCase)
            Else
                optCampo1.Text = StrConv(opCampo1.Trim, vbProperCase)
            End If
            optCampo1.Visible = True
        End If

        'Nombre campo 2
        If opCampo2.Trim <> "" Then
            If opCampo2Text.Trim <> "" Then
                optCampo2.Text = StrConv(opCampo2Text, vbProperCase)
            Else
                optCampo2.Text = StrConv(opCampo2.Trim, vbProperCase)
            End If
            optCampo2.Visible = True
        End If

        'Nombre campo 3
        If opCampo3.Trim <> "" Then
            If opCampo3Text.Trim <> "" Then
                optCampo3.Text = StrConv(opCampo3Text, vbProperCase)
            Else
                optCampo3.Text = StrConv(opCampo3.Trim, vbProperCase)
            End If
            optCampo3.Visible = True
        End If

        'Nombre campo 4
        If opCampo4.Trim <> "" Then
            If opCampo4Text.Trim <> "" Then
                optCampo4.Text = StrConv(opCampo4Text, vbProperCase)
            Else
                optCampo4.Text = StrConv(opCampo4.Trim, vbProperCase)
            End If
            optCampo4.Visible = True
        End If

        Me.Button1.Text = "Ficha Articulo"
    End Sub
    ''' <summary>
    ''' Builds the grid layout. CODIGO stays hidden at width 0 but is still column 0, which the row
    ''' handlers read as the key. NUMCODIGO is column 1, DESCRIPCION column 2 and CAMPO1 to CAMPO4
    ''' columns 3 to 6. The style applies only when the bound table's name matches the MappingName.
    ''' </summary>
    Private Sub MakeStyle()
        Dim myGridTable As New DataGridTableStyle
        myGridTable.MappingName = "dtResultado"
        myGridTable.AlternatingBackColor = Color.SkyBlue
        myGridTable.AllowSorting = False
        Dim tsCCodigo As New DataGridTextBoxColumn
        Dim tsCDescripcion As New DataGridTextBoxColumn
        Dim tsCCampo1 As New DataGridTextBoxColumn
        Dim tsCCampo2 As New DataGridTextBoxColumn
        Dim tsCCampo3 As New DataGridTextBoxColumn
        Dim tsCCampo4 As New DataGridTextBoxColumn
        Dim tsCSucursal As New DataGridTextBoxColumn
        Dim tsCPrecio As New DataGridTextBoxColumn
        Dim tsCUltimaCompra As New DataGridTextBoxColumn
        Dim tsCCosto As New DataGridTextBoxColumn

        tsCCodigo = New DataGridTextBoxColumn
        tsCCodigo.MappingName = "CODIGO"
        tsCCodigo.HeaderText = "Codigo"
        tsCCodigo.Width = 0
        myGridTable.GridColumnStyles.Add(tsCCodigo)

        tsCCodigo = New DataGridTextBoxColumn
        tsCCodigo.MappingName = "NUMCODIGO"
        tsCCodigo.HeaderText = "Codigo"
        tsCCodigo.Width = 90
        myGridTable.GridColumnStyles.Add(tsCCodigo)

        ' Description starts at 957 pixels and gives up room for each configured extra column plus
        ' fixed amounts for the later columns. With all four configured: 957 - 70 - 160 - 50 - 140
        ' - 120 - 50 = 367. With none configured: 957 - 120 - 50 = 787.
        tsCDescripcion.MappingName = "DESCRIPCION"
        tsCDescripcion.HeaderText = "Descripción"
        tsCDescripcion.Width = 957

        If opCampo1.Trim <> "" Then
            tsCDescripcion.Width = tsCDescripcion.Width - 70
        End If
        If opCampo2.Trim <> "" Then
            tsCDescripcion.Width = tsCDescripcion.Width - 160
        End If
        If opCampo3.Trim <> "" Then
            tsCDescripcion.Width = tsCDescripcion.Width - 50
        End If
        If opCampo4.Trim <> "" Then
            tsCDescripcion.Width = tsCDescripcion.Width - 140
        End If
        tsCDescripcion.Width = tsCDescripcion.Width - 120

        tsCDescripcion.Width = tsCDescripcion.Width - 50
        myGridTable.GridColumnStyles.Add(tsCDescripcion)

        ' Unconfigured extra columns are still added at width 0. This keeps the column indexes 3
        ' to 6 stable for the handlers that read them.
        tsCCampo1 = New DataGridTextBoxColumn
        tsCCampo1.MappingName = "CAMPO1"
        tsCCampo1.HeaderText = opCampo1Text
        If opCampo1.Trim <> "" Then
            tsCCampo1.Width = 70
        Else
            tsCCampo1.Width = 0
        End If

        myGridTable.GridColumnStyles.Add(tsCCampo1)

        tsCCampo2.MappingName = "CAMPO2"
        tsCCampo2.HeaderText = opCampo2Text
        If opCampo2.Trim <> "" Then
            tsCCampo2.Width = 160
        Else
            tsCCampo2.Width = 0
        End If
        myGridTable.GridColumnStyles.Add(tsCCampo2)


        tsCCampo3.MappingName = "CAMPO3"
        tsCCampo3.HeaderText = opCampo3Text
        If opCampo3.Trim <> "" Then
            tsCCampo3.Width = 160
        Else
            tsCCampo3.Width = 0
        End If
        myGridTable.GridColumnStyles.Add(tsCCampo3)


        tsCCampo4.MappingName = "CAMPO4"
        tsCCampo4.HeaderText = opCampo4Text
        If opCampo4.Trim <> "" Then
            tsCCampo4.Width = 50
        Else
            tsCCampo4.Width = 0
        End If
        myGridTable.GridColumnStyles.Add(tsCCampo4)

        tsCSucursal = New DataGridTextBoxColumn
        tsCSucursal.MappingName = "DESSUCURSAL"
        tsCSucursal.HeaderText = "Sucursal"
        tsCSucursal.Width = 140
        myGridTable.GridColumnStyles.Add(tsCSucursal)

        tsCPrecio = New DataGridTextBoxColumn
        tsCPrecio.MappingName = "Precio"
        tsCPrecio.HeaderText = "Precio"
        tsCPrecio.Width = 50
        myGridTable.GridColumnStyles.Add(tsCPrecio)

        tsCUltimaCompra = New DataGridTextBoxColumn
        tsCUltimaCompra.MappingName = "UltimaCompra"
        tsCUltimaCompra.HeaderText = "Ult. Compra"
        tsCUltimaCompra.Width = 80
        myGridTable.GridColumnStyles.Add(tsCUltimaCompra)

        tsCCosto = New DataGridTextBoxColumn
        tsCCosto.MappingName = "Costo"
        tsCCosto.HeaderText = "Costo"
        tsCCosto.Width = 50

        myGridTable.SelectionBackColor = Color.YellowGreen
        ' Clearing first ensures only this one style exists for the table after repeated reloads.
        dgResultado.TableStyles.Clear()
        dgResultado.TableStyles.Add(myGridTable)
        dgResultado.AllowSorting = False
        dgResultado.ReadOnly = True
        Exit Sub

    End Sub
    ''' <summary>
    ''' Binds dtResultado only when it has rows. An empty result clears the styles and the data
    ''' source, so CargarGrillaRegistros_2 rebuilds the style through MakeStyle right after this
    ''' call.
    ''' </summary>
    Private Sub Mostrar_datagrid()
        Try
            If dtResultado.Rows.Count <> 0 Then
                dgResultado.DataSource = dtResultado
                Dim oCell As New DataGridCell(dtResultado.Rows.Count - 1, 0)
            Else
                dgResultado.TableStyles.Clear()
                dgResultado.DataSource = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Texto must create dtResultado before Configuraciones may check an option
    ''' and fire _CheckedChanged, which touches its DefaultView. Limpiar then resets the box, and
    ''' the first load runs with an empty Filtro.
    ''' </summary>
    Private Sub BuscadoresGrilla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(GroupBox1)
        Principal.AsignarEventos(GroupBox3)
        Principal.AsignarEventos(GroupBox4)
        Me.Texto()
        Me.Configuraciones()
        Me.Limpiar()

        Filtro = ""

        Me.CargarGrillaRegistros_2()
        ' For example, "D ASPI" checks description mode and filters by "ASPI". The value needs at
        ' least two characters for Substring(2), and a first letter other than D or C leaves the
        ' preset unused.
        If PrimerasPalabras <> "" Then
            PrimeraLetra = PrimerasPalabras.Trim.Chars(0)
            If PrimeraLetra.Trim.ToUpper = "D" Then
                Me.opDescripcion.Checked = True
                Me.TxtBuscar.Text = PrimerasPalabras.Substring(2)
                Me.Filtrar()
            ElseIf PrimeraLetra.Trim.ToUpper = "C" Then
                Me.opCodigo.Checked = True
                Me.TxtBuscar.Text = PrimerasPalabras.Substring(2)
                Me.Filtrar()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Left-button release only. A hit on a cell makes that row current and the only selected one.
    ''' The current row's key, code, description and configured extra columns are then copied into
    ''' the result fields. encontrado becomes True only when the hidden key is non-empty.
    ''' </summary>
    Private Sub dgResultado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResultado.MouseUp
        If e.Button = MouseButtons.Right Then
            Exit Sub
        End If
        Dim position As New Point(e.X, e.Y)
        Dim pos As Point = position
        Dim hti As DataGrid.HitTestInfo = dgResultado.HitTest(pos)
        If hti.Type = DataGrid.HitTestType.Cell Then
            dgResultado.CurrentCell = New DataGridCell(hti.Row, hti.Column)
            Dim index As Integer
            For index = 0 To dtResultado.DefaultView.Count - 1
                dgResultado.UnSelect(index)
            Next
            dgResultado.Select(hti.Row)
        End If
        Dim currentRow As Integer = dgResultado.CurrentRowIndex
        If currentRow >= 0 Then
            ' Indexes 0, 1 and 2 are the hidden CODIGO, NUMCODIGO and DESCRIPCION columns as laid
            ' out in MakeStyle.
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
        If Codigo <> "" Then
            encontrado = True
        Else
            encontrado = False
        End If
        condicion = True
        ' Setting TxtBuscar.Text raises TxtBuscar_TextChanged whenever the value changes, which
        ' starts Timer1 and leads to a reload on its tick.
        If opCodigo.Checked Then TxtBuscar.Text = NumCodigo
        If opDescripcion.Checked Then TxtBuscar.Text = Descripcion
        If optCampo1.Checked Then TxtBuscar.Text = Campo1_clave
        If optCampo2.Checked Then TxtBuscar.Text = Campo2_clave
        If optCampo3.Checked Then TxtBuscar.Text = Campo3_clave
        If optCampo4.Checked Then TxtBuscar.Text = Campo4_clave
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Narrows the loaded rows in memory with a prefix LIKE on the column in Filtro. Single quotes
    ''' in the text are doubled; for example, O'BRIEN gives "P.DESPRODUCTO LIKE 'O''BRIEN%'". It
    ''' only works once Filtro holds a column name. Errors are swallowed, and focus always returns
    ''' to the box.
    ''' </summary>
    Private Sub Filtrar()
        Try
            With dtResultado
                dtResultado.DefaultView.RowFilter = Filtro & " LIKE '" & TxtBuscar.Text.Trim.Replace("'", "''") & "%'"

                Label2.Text = CStr(dgResultado.CurrentRowIndex + 1) _
               & "  de " & CStr(dtResultado.DefaultView.Count)
                Mostrar_datagrid()
            End With
            ' After filtering, the first visible row becomes current and selected so the counter
            ' and arrow navigation start from the top.
            If dtResultado.DefaultView.Count > 0 Then
                dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                dgResultado.Select(0)
                dgResultado.CurrentRowIndex = 0
            End If

        Catch ex As Exception
        Finally
            TxtBuscar.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Maps the checked option to the database column used for the search. If several could match,
    ''' the last checked test wins, and if none is checked the previous Filtro is kept. The reload
    ''' itself is left to Timer1_Tick, which calls CargarGrillaRegistros_2 with this column and the
    ''' box text.
    ''' </summary>
    Private Sub TxtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBuscar.TextChanged
        If opCodigo.Checked Then Filtro = "P.CODIGOBARRA"
        If opDescripcion.Checked Then Filtro = "P.DESPRODUCTO"
        If optCampo1.Checked Then Filtro = "P.DESCRIPCION"
        If optCampo2.Checked Then Filtro = "PV.DESLABORATORIO"
        If optCampo3.Checked Then Filtro = "PS.CANTIDAD"
        If optCampo4.Checked Then Filtro = "S.DESSUCURSAL"

        Timer1.Start()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Keeps the current row selected and, while condicion is True, mirrors the value of the active
    ''' search column into TxtBuscar. It always refreshes the captured result fields and the "n de
    ''' total" counter, then puts the caret at the end of the trimmed text.
    ''' </summary>
    Private Sub dgResultado_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.CurrentCellChanged
        dgResultado.Select(dgResultado.CurrentRowIndex)
        If condicion Then
            ' Column indexes follow MakeStyle: 1 for code, 2 for description and 3 to 6 for the
            ' extra options.
            If opCodigo.Checked Then TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
            If opDescripcion.Checked Then TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
            If optCampo1.Checked Then TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
            If optCampo2.Checked Then TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
            If optCampo3.Checked Then TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
            If optCampo4.Checked Then TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
        End If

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
        Label2.Text = CStr(dgResultado.CurrentRowIndex + 1) _
                & "  de " & CStr(dtResultado.DefaultView.Count)


        TxtBuscar.SelectionStart = TxtBuscar.Text.Trim.Length
        TxtBuscar.Focus()

    End Sub

    ''' <summary>
    ''' Returns a new parametros with the values last captured by a click, a current-cell change or
    ''' F9. Campo1 to Campo4 are only refreshed when their column is configured, so an unconfigured
    ''' one keeps its earlier value.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get

            Dim res As New parametros

            res.CodigoBuscar = Codigo
            res.NumeroBuscar = NumCodigo
            res.DescripcionBuscar = Descripcion
            res.Campo1 = Campo1_clave
            res.Campo2 = Campo2_clave
            res.Campo3 = Campo3_clave
            res.Campo4 = Campo4_clave

            Return res

        End Get
    End Property

    ''' <summary>
    ''' condicion stays True only when it already was, the key is Backspace or Delete (127), and the
    ''' view still shows every loaded row. Any other keystroke turns off mirroring of the grid into
    ''' the box so the typed text is not replaced.
    ''' </summary>
    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If Not (condicion And (tecla = Keys.Back Or tecla = 127) = True And _
            dtResultado.DefaultView.Count = RegistroTotalCargado) Then
            condicion = False
        End If
        If tecla = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If
        ' A character code of 0 is swallowed.
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down move the current row with wrap-around. For example, with 5 rows, Down on row 4
    ''' goes to row 0 and Up on row 0 goes to row 4. The move re-enables mirroring through
    ''' condicion, and the CurrentCellChanged handler then copies the row's value into the box.
    ''' </summary>
    Private Sub TxtBuscar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBuscar.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                If dtResultado.DefaultView.Count > 0 Then
                    dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                    If dgResultado.CurrentRowIndex = dtResultado.DefaultView.Count - 1 Then
                        dgResultado.CurrentRowIndex = 0
                    Else
                        dgResultado.CurrentRowIndex += 1
                    End If
                    condicion = True
                End If
            Case Keys.Up
                If dtResultado.DefaultView.Count > 0 Then
                    dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                    If dgResultado.CurrentRowIndex = 0 Then
                        dgResultado.CurrentRowIndex = dtResultado.DefaultView.Count - 1
                    Else
                        dgResultado.CurrentRowIndex -= 1
                    End If
                    condicion = True
                End If
        End Select
        Select Case e.KeyCode
            ' F9 accepts the current row: it captures the result fields, sets encontrado and
            ' closes. Without a current row it closes without setting encontrado, so the result
            ' depends on its earlier value.
            Case Keys.F9
                If dgResultado.CurrentRowIndex >= 0 Then
                    encontrado = True
                    Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
                    NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
                    Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim

                    If opCampo1.Trim <> "" Then Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
                    If opCampo2.Trim <> "" Then Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
                    If opCampo3.Trim <> "" Then Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
                    If opCampo4.Trim <> "" Then Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
                    Form.ActiveForm.Close()
                Else
                    Form.ActiveForm.Close()
                End If
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Shows the 1-based current row against the filtered count; for example, row index 2 of 40
    ''' visible rows gives "3  de 40".
    ''' </summary>
    Private Sub MostrarTotalRegistro()
        Label2.Text = CStr(dgResultado.CurrentRowIndex + 1) _
         & "  de " & CStr(dtResultado.DefaultView.Count)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Sorts the view by the column of the checked option, descending when CheckBox1 is checked.
    ''' For example, description mode descending gives " DESCRIPCION  DESC ". It does nothing on an
    ''' empty view, and if no option is checked it keeps the previous CampoOrden.
    ''' </summary>
    Private Sub OrdenarRegistros()
        If dtResultado.DefaultView.Count > 0 Then

            If CheckBox1.Checked Then OrdenSeleccionado = " DESC " Else OrdenSeleccionado = " ASC "
            If opCodigo.Checked Then CampoOrden = "NUMCODIGO"
            If opDescripcion.Checked Then CampoOrden = "DESCRIPCION"
            If optCampo1.Checked Then CampoOrden = "CAMPO1"
            If optCampo2.Checked Then CampoOrden = "CAMPO2"
            If optCampo3.Checked Then CampoOrden = "CAMPO3"
            If optCampo4.Checked Then CampoOrden = "CAMPO4"
            dtResultado.DefaultView.Sort = " " & CampoOrden & " " & OrdenSeleccionado

            If dtResultado.Rows.Count > 0 Then
                dgResultado.CurrentRowIndex = 0
                dgResultado.Select(0)
            End If
            TxtBuscar.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Loads the full set in code mode (0) or description mode (1) with no search column or text.
    ''' If neither of those options is checked, dtResultado keeps its previous table. It then binds,
    ''' styles, selects the first row and applies the current sort.
    ''' </summary>
    Public Sub CargarGrillaRegistros()
        If opCodigo.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 0, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, "", "")
        ElseIf opDescripcion.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 1, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, "", "")
        End If

        ' Recorded before any filtering so TxtBuscar_KeyPress can compare it with the view count
        ' later.
        RegistroTotalCargado = dtResultado.Rows.Count

        Mostrar_datagrid()
        MakeStyle()
        If dtResultado.Rows.Count > 0 Then
            dgResultado.CurrentRowIndex = 0
            dgResultado.Select(0)
        End If
        Call MostrarTotalRegistro()
        dgResultado.Refresh()
        Call OrdenarRegistros()
        TxtBuscar.Focus()

    End Sub
    ''' <summary>
    ''' Repaints so the gradient is recomputed for the new client rectangle.
    ''' </summary>
    Private Sub BuscadoresGrilla_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Re-sorts when the direction changes and selects the box text so the next keystroke replaces
    ''' it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        Call OrdenarRegistros()
        Call MostrarTotalRegistro()
        TxtBuscar.SelectionStart = 0
        TxtBuscar.SelectionLength = Len(TxtBuscar.Text.Trim)

    End Sub
    ''' <summary>
    ''' Runs for each option that changes state, both the one being unchecked and the one being
    ''' checked. It drops any in-memory filter and empties the box, which raises TextChanged and
    ''' schedules a reload with the new search column.
    ''' </summary>
    Private Sub _CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opCodigo.CheckedChanged, opDescripcion.CheckedChanged, optCampo1.CheckedChanged, optCampo2.CheckedChanged, optCampo3.CheckedChanged, optCampo4.CheckedChanged
        dtResultado.DefaultView.RowFilter = ""
        TxtBuscar.Text = ""
        Call MostrarTotalRegistro()
        Call OrdenarRegistros()
    End Sub

    ''' <summary>
    ''' Closes the window. The Closing handler turns encontrado, as last set by the mouse handlers,
    ''' into the dialog result.
    ''' </summary>
    Private Sub dgResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.DoubleClick
        Me.Close()
    End Sub

    Private Sub dgResultado_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.Scroll
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Prepares a FichaArticulo for the current row. Both branch boxes receive the number of
    ''' Principal.SucCodigo's branch, and both product boxes receive the barcode and description
    ''' looked up by the hidden CODIGO in column 0. It then runs that form's validation and display
    ''' routines directly.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If dgResultado.CurrentRowIndex < 0 Then Exit Sub

        Dim fArticulo As New FichaArticulo
        With fArticulo
            .Limpiar()
            .TextBox1.Tag = Principal.SucCodigo
            .TextBox1.Text = funcion.ExecuteScalar("SELECT NUMSUCURSAL FROM SUCURSAL WHERE " & _
            "CODSUCURSAL = " & Principal.SucCodigo)
            .TextBox2.Tag = Principal.SucCodigo
            .TextBox2.Text = funcion.ExecuteScalar("SELECT NUMSUCURSAL FROM SUCURSAL WHERE " & _
            "CODSUCURSAL = " & Principal.SucCodigo)
            .TextBox3.Tag = dgResultado.Item _
            (dgResultado.CurrentRowIndex, 0)
            .TextBox3.Text = funcion.ExecuteScalar("SELECT CODIGOBARRA FROM PRODUCTOS WHERE " & _
            "CODPRODUCTO = " & .TextBox3.Tag)
            .Label10.Text = funcion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE " & _
            "CODPRODUCTO = " & .TextBox3.Tag)
            .TextBox4.Tag = dgResultado.Item _
            (dgResultado.CurrentRowIndex, 0)
            .TextBox4.Text = funcion.ExecuteScalar("SELECT CODIGOBARRA FROM PRODUCTOS WHERE " & _
            "CODPRODUCTO = " & .TextBox4.Tag)
            .Label11.Text = funcion.ExecuteScalar("SELECT DESPRODUCTO FROM PRODUCTOS WHERE " & _
           "CODPRODUCTO = " & .TextBox4.Tag)
            .TextBox1_Validated(Nothing, Nothing)
            .TextBox3_Validated(Nothing, Nothing)
            .cmdMostrar_Click(Nothing, Nothing)
        End With

    End Sub

    ''' <summary>
    ''' Reloads from the database with the mode number of the checked option: 0 code, 1 description,
    ''' and 2 to 5 for the extra columns. Filtro and the box text are passed through so the loader
    ''' can restrict the query. It then rebinds, restyles, selects the first row, updates the
    ''' counter and reapplies the sort.
    ''' </summary>
    Public Sub CargarGrillaRegistros_2()
        If opCodigo.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 0, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, Filtro, TxtBuscar.Text)
        ElseIf opDescripcion.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 1, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, Filtro, TxtBuscar.Text)
        ElseIf optCampo1.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 2, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, Filtro, TxtBuscar.Text)
        ElseIf optCampo2.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 3, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, Filtro, TxtBuscar.Text)
        ElseIf optCampo3.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 4, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, Filtro, TxtBuscar.Text)
        ElseIf optCampo4.Checked Then
            dtResultado = funcion.CargarBuscadorGrilla_Vital(Principal.NombretablaBus, Principal.CodigoBus, _
            Principal.NumCodigoBus, Principal.DescripcionBus, _
            Principal.EmpCodigo, 5, sentencia_where, group_by, _
            having, order_by, opCampo1, opCampo2, opCampo3, opCampo4, Filtro, TxtBuscar.Text)
        End If

        RegistroTotalCargado = dtResultado.Rows.Count

        Mostrar_datagrid()
        MakeStyle()
        If dtResultado.Rows.Count > 0 Then
            dgResultado.CurrentRowIndex = 0
            dgResultado.Select(0)
        End If
        Call MostrarTotalRegistro()
        dgResultado.Refresh()
        Call OrdenarRegistros()
        TxtBuscar.Focus()

    End Sub

    ''' <summary>
    ''' Performs the reload requested by TxtBuscar_TextChanged and stops the timer, so each start
    ''' produces one reload.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Call CargarGrillaRegistros_2()
        Timer1.Stop()
    End Sub
End Class
End Namespace
