' Lists products whose barcode or description contains the search text, lets the user tick rows,
' and passes the ticked product codes as one comma-separated string to SentProducto.Depurar.
' Typing sets empezoBusqueda and starts Timer1, and the next tick reloads the grid through
' CargarGrillaRegistros, whose Finally clears the flag again. A click on a grid cell flips that
' row's DEPURAR value between 0 and 1 and then selects every row marked 1, so the highlight
' mirrors the ticks. Window state and two colour names are read from ElriVo.xml on load and
' written back on closing, and the colours paint a diagonal gradient background.
Imports WinPopup.WinPopup
Imports SentProducto

Namespace Stock
Partial Public Class DepurarProductos
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared by CargarGrillaRegistros, which fetches the rows, and Depurar, which sends the ticked
    ''' codes.
    ''' </summary>
    Private SentProducto As New SentProducto.Producto
    ''' <summary>
    ''' Replaced on every reload, so ticks made before a reload are lost; Depurar and the MouseUp
    ''' handler read it.
    ''' </summary>
    Private dtDetalle As DataTable
    ''' <summary>
    ''' Colour names written back to ElriVo.xml on closing; they are set only in the ColorChanged
    ''' handler.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' True from the first keystroke until the next grid reload; Timer1 reloads only while it is
    ''' set.
    ''' </summary>
    Private empezoBusqueda As Boolean
    ''' <summary>
    ''' Trimmed search text with single quotes doubled, so O'Neil becomes O''Neil and stays inside
    ''' the quoted LIKE literal.
    ''' </summary>
    Private elementoBuscado As String = ""

#Region "Metodos Auxiliares"


    ''' <summary>
    ''' Refresh repaints the gradient with the new colours, and the colour names are kept for the
    ''' Closing handler to save.
    ''' </summary>
    Private Sub TopLeftColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a gradient from TopLeftColor to BottomRightColor. A
    ''' zero-size client area, as when minimized, makes the brush constructor throw; the empty Catch
    ''' then leaves the background unpainted, and Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush

        Try
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Needs ElriVo.xml with a configuration/Usuario element beside the executable; if the file or
    ''' element is absent, Load or the loop throws and the exception leaves the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Reader As System.IO.FileStream
        Dim rutaEXE As String
        Dim Assembly As Reflection.Assembly
        Dim ConfigFile As System.IO.FileInfo

        'Creamos un objeto Assembly al ejecutable
        Assembly = System.Reflection.Assembly.GetExecutingAssembly

        'Obtenemos la ruta en donde se almacena el ejecutable
        rutaEXE = Assembly.Location

        'Obtenemos el DIRECTORIO en donde se almacena el ejecutable
        rutaEXE = System.IO.Path.GetDirectoryName(rutaEXE)

        'Accedemos al archivo de configuracion
        ConfigFile = New System.IO.FileInfo(rutaEXE & "\ElriVo.xml")

        'Cargamos el archivo XML
        Dim aDocument As New Xml.XmlDocument
        aDocument.Load(ConfigFile.FullName)

        ' Reads the add entries under configuration/Usuario in ElriVo.xml beside the executable.
        ' The key equal to the form name holds "1" for maximized. The keys with Color1 and Color2
        ' appended hold colour names.
        For Each xmlNd As Xml.XmlNode In aDocument.Item("configuration").Item("Usuario")
            If xmlNd.Name = "add" Then
                'Validar cada tabla qeu tenga un registro en el archivo de configuracion
                If xmlNd.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", gives a normal window.
                    If xmlNd.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                'Recuperamos el Color1
                If xmlNd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(xmlNd.Attributes.GetNamedItem("value").Value.ToString)
                End If
                'Recuperamos el Color2
                If xmlNd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(xmlNd.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

#End Region
#Region "Eventos"
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short

        tecla = Asc(e.KeyChar)

        If tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Settings are applied before Limpar checks opCodigo, which raises CheckedChanged when the
    ''' check changes and so loads the grid with an empty search, matching every product through
    ''' LIKE '%%'.
    ''' </summary>
    Private Sub DepurarProductos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Me.GroupBox1)
        AsignarEventos(Me.GroupBox2)
        Configuraciones()
        Texto()
        Limpar()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: only keys already present in the file are updated and none are
    ''' added, then the whole document is saved over the file.
    ''' </summary>
    Private Sub DepurarProductos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Reader As System.IO.FileStream
        Dim rutaEXE As String
        Dim Assembly As Reflection.Assembly
        Dim ConfigFile As System.IO.FileInfo

        'Creamos un objeto Assembly al ejecutable
        Assembly = System.Reflection.Assembly.GetExecutingAssembly

        'Obtenemos la ruta en donde se almacena el ejecutable
        rutaEXE = Assembly.Location

        'Obtenemos el DIRECTORIO en donde se almacena el ejecutable
        rutaEXE = System.IO.Path.GetDirectoryName(rutaEXE)

        'Accedemos al archivo de configuracion
        ConfigFile = New System.IO.FileInfo(rutaEXE & "\ElriVo.xml")

        'Cargamos el archivo XML
        Dim aDocument As New Xml.XmlDocument
        aDocument.Load(ConfigFile.FullName)

        For Each xmlNd As Xml.XmlNode In aDocument.Item("configuration").Item("Usuario")
            If xmlNd.Name = "add" Then
                'Validar cada tabla qeu tenga un registro en el archivo de configuracion
                If xmlNd.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window is saved as "0", the same as a normal one.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNd.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNd.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xmlNd.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If xmlNd.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xmlNd.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        aDocument.Save(ConfigFile.FullName)
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so the whole form is repainted after a resize.
    ''' </summary>
    Private Sub DepurarProductos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
#End Region


    Private Sub Texto()
        Label1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label1.ForeColor = Color.Blue
        Label1.TextAlign = ContentAlignment.MiddleRight

        Label2.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label2.ForeColor = Color.Blue
        Label2.TextAlign = ContentAlignment.MiddleRight
    End Sub


    Private Sub btnDepurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDepurar.Click
        Depurar()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Collects CODPRODUCTO of each row with DEPURAR = 1; rows 15 and 27 give "15,27," and the
    ''' trailing comma is then removed to leave "15,27". With nothing ticked it shows a message and
    ''' stops. On success the grid is reloaded, which also clears all ticks.
    ''' </summary>
    Private Sub Depurar()
        Dim i As Integer
        Dim str As String = ""
        For i = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i)("DEPURAR") = 1 Then
                str = str & dtDetalle.Rows(i)("CODPRODUCTO") & ","
            End If
        Next
        If str.Length = 0 Then
            Mensaje("No ha seleccionado ningún elemento", Nothing)
            Exit Sub
        End If
        str = str.Remove(str.Length - 1, 1)
        If SentProducto.Depurar(str) Then
            Me.CargarGrillaRegistros()
            Mensaje("Productos depurados", Nothing)
        Else
            Mensaje("No se han depurado los productos", Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The grid reloads on the first tick after a text change has set empezoBusqueda. Until then the
    ''' timer keeps ticking and does nothing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If empezoBusqueda Then
            Me.CargarGrillaRegistros()
            ' Stopping prevents repeated reloads; the next text change starts the timer again.
            Timer1.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Builds the filter from the checked option; with opCodigo checked, search "ab" and EmpCodigo
    ''' 3 it gives "CODIGOBARRA LIKE '%ab%' AND CODEMPRESA = 3" and the order " ORDER BY
    ''' CODIGOBARRA".
    ''' </summary>
    Private Sub CargarGrillaRegistros()
        Dim campo As String = ""
        Dim orden As String

        If Me.opCodigo.Checked Then
            campo = "CODIGOBARRA"
            orden = " ORDER BY CODIGOBARRA"
        End If

        If Me.opDescripcion.Checked Then
            campo = "DESPRODUCTO"
            orden = " ORDER BY DESPRODUCTO"
        End If

        campo = campo & " LIKE '%" & elementoBuscado & "%' AND CODEMPRESA = " & EmpCodigo

        Try
            ' On an exception the grid keeps its previous rows, and Finally still clears
            ' empezoBusqueda, so nothing reloads until the next keystroke.
            dtDetalle = SentProducto.DsRecorrerDepurar(campo, orden, EmpCodigo)
            dgDetalle.DataSource = dtDetalle
            Label2.Text = dtDetalle.Rows.Count
            ' The table style is rebuilt on every load, so the description width follows the
            ' current form width.
            MakeTableStyle()
            dgDetalle.Refresh()
        Catch ex As Exception
        Finally
            empezoBusqueda = False
        End Try
    End Sub
    Private Sub txtBusqueda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBusqueda.TextChanged
        empezoBusqueda = True
        elementoBuscado = Me.txtBusqueda.Text.Trim().Replace("'", "''")
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Builds an empty table named DESCRIPCION with columns CodProducto, Codigo, Descripcion and
    ''' Depurar.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("DESCRIPCION")

        Dim cColumnas As DataColumn
        cColumnas = New DataColumn("CodProducto", GetType(System.Int64))
        Dim cDescripcion As DataColumn
        cDescripcion = New DataColumn("Codigo", GetType(System.String))
        Dim cMoneda As DataColumn
        cMoneda = New DataColumn("Descripcion", GetType(System.String))
        Dim cEstado As DataColumn
        cEstado = New DataColumn("Depurar", GetType(System.Int16))

        dtDetalle.Columns.Add(cColumnas)
        dtDetalle.Columns.Add(cDescripcion)
        dtDetalle.Columns.Add(cMoneda)
        dtDetalle.Columns.Add(cEstado)
    End Sub
    Private Sub MakeTableStyle()
        Dim mDetalleTableStyle As New DataGridTableStyle()
        ' DataGrid applies a style only to a table whose TableName equals MappingName, so the
        ' loaded table must be named DESCRIPCION.
        mDetalleTableStyle.MappingName = "DESCRIPCION"
        mDetalleTableStyle.AlternatingBackColor = Color.LightGray
        mDetalleTableStyle.AllowSorting = False

        Dim mCodigo As New DataGridTextBoxColumn()
        mCodigo.MappingName = "CODIGOBARRA"
        mCodigo.HeaderText = "Código"
        mCodigo.Width = 100
        mCodigo.ReadOnly = True

        mDetalleTableStyle.GridColumnStyles.Add(mCodigo)

        mCodigo = New DataGridTextBoxColumn()
        mCodigo.MappingName = "DESPRODUCTO"
        mCodigo.HeaderText = "Descripción"
        ' Takes the rest of the form after the fixed columns; an 800-pixel form gives 560. It
        ' changes only on the next reload, not on resize.
        mCodigo.Width = Me.Width - 240
        mCodigo.ReadOnly = True

        mDetalleTableStyle.GridColumnStyles.Add(mCodigo)

        Dim mEstado As New DataGridBoolColumn()
        mEstado.MappingName = "DEPURAR"
        mEstado.HeaderText = "Depurar"
        mEstado.Width = 60
        mEstado.Alignment = HorizontalAlignment.Center
        ' The checkbox column shows the integer 1 as checked and 0 as unchecked.
        mEstado.FalseValue = 0
        mEstado.TrueValue = 1
        mEstado.ReadOnly = False

        mDetalleTableStyle.GridColumnStyles.Add(mEstado)

        mDetalleTableStyle.SelectionBackColor = Color.PaleGreen
        mDetalleTableStyle.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(mDetalleTableStyle)
        dgDetalle.AllowSorting = False
        ' The grid itself accepts no edits, so ticking is done in the MouseUp handler by writing
        ' to dtDetalle.
        dgDetalle.ReadOnly = True
    End Sub
    Private Sub _CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opDescripcion.CheckedChanged, opCodigo.CheckedChanged
        Me.CargarGrillaRegistros()
    End Sub
    ''' <summary>
    ''' Clears the count and grid; setting opCodigo then triggers the first load through
    ''' _CheckedChanged.
    ''' </summary>
    Private Sub Limpar()
        Label2.Text = ""
        dgDetalle.DataSource = Nothing
        Me.opCodigo.Checked = True
    End Sub
    Private Sub txtBusqueda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBusqueda.KeyPress
        ' KeyPress fires before the typed character reaches the text box, so this captures the
        ' text as it was before this key. TextChanged then replaces it with the text after the
        ' key.
        If Not empezoBusqueda Then
            ' Only the first key of a burst sets the flag; later keys are left to TextChanged.
            empezoBusqueda = True
            elementoBuscado = Me.txtBusqueda.Text.Trim()
            elementoBuscado = elementoBuscado.Replace("'", "''")
        End If
    End Sub
    ''' <summary>
    ''' Any cell click toggles its row, not only a click on the checkbox column. Exceptions, such as
    ''' a hit outside any row, are ignored, and focus always moves to btnDepurar.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim hti As DataGrid.HitTestInfo
        Dim origen As DataGrid
        Try
            origen = sender
            hti = origen.HitTest(e.X, e.Y)
            origen.Select(hti.Row)
            If hti.Type = DataGrid.HitTestType.Cell Then
                dgDetalle.CurrentCell = New DataGridCell(hti.Row, hti.Column)
                ' hti.Row indexes dtDetalle directly; this matches the grid order because sorting
                ' is disabled in MakeTableStyle.
                If dtDetalle.Rows(hti.Row)("DEPURAR") = 0 Then
                    dtDetalle.Rows(hti.Row)("DEPURAR") = 1
                Else
                    dtDetalle.Rows(hti.Row)("DEPURAR") = 0
                End If
            End If
            Dim i As Integer
            ' Reapplies the selection to every row so the highlighted rows are exactly those
            ' marked 1.
            For i = 0 To dtDetalle.Rows.Count - 1
                If dtDetalle.Rows(i)("DEPURAR") = 1 Then
                    dgDetalle.Select(i)
                Else
                    dgDetalle.UnSelect(i)
                End If
            Next
        Catch ex As Exception
        Finally
            btnDepurar.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Scrolling the grid moves focus back to the search box.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        txtBusqueda.Focus()
    End Sub
End Class
End Namespace
