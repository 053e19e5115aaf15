' Shows, in a read-only grid, the stock quantity per branch that
' objProducto.existenciasVencimientos returns for the product code held in Me.Tag and the current
' company. On load it styles the child controls, clears the grid, reads the window state and two
' gradient colours from ElriVo.xml, then binds the data. On closing it writes the same three
' settings back to that file. Escape in any child control, Enter in the grid, or the exit button
' closes the form. The background is painted as a diagonal gradient between the two colour
' pickers.
Namespace Stock
Partial Public Class VerificarVencimientos

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Dim estado As Integer = 0
    Dim campo_clave_tablas As Long
    Dim sentFuncion As New Funcion.Funcion
    Dim objProducto As New SentProducto.Producto
    Dim objClientes As New SentClientes.Clientes
    Dim ann As New Funcion.Sistema

    'Variables que se utilizan
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet

    Dim codPlanCuenta As String
    Dim codZona As String
    Dim codCobrador As String
    Dim codVendedor As String
    Dim codTipoCliente As String
    ''' <summary>
    ''' Names of the current gradient colours, refreshed by ColorChanged whenever either picker
    ''' changes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Dim codigo_contable As String
    Dim temp_Cuenta As String
    Dim TextoCuenta1 As String
    ''' <summary>
    ''' The table currently bound to the grid. VerificarDatos replaces it and Limpiar empties its
    ''' rows.
    ''' </summary>
    Dim detexistencia As New DataTable
    Dim myDataSet2 = New DataSet("myDataSet2")
    Dim CargarUltimo As Integer = 0
    Dim dtSucursales As New SentSucursal.Sucursal
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Refresh forces OnPaintBackground to run again, so the gradient shows the newly picked colour
    ''' at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient from the top-left colour to the bottom-right
    ''' colour. Any drawing error is swallowed, so a failed paint leaves the background unpainted
    ''' instead of stopping the form.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim pincel As Drawing.Brush

        Try
            pincel = New Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                            TopLeftColor.Color, _
                            BottomRightColor.Color, _
                            Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(pincel, ClientRectangle)
        Catch
        Finally
            ' If the brush constructor throws, for example on a zero-size client area, pincel is
            ' still Nothing, so it is checked before Dispose.
            If Not pincel Is Nothing Then
                pincel.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so it must be repainted after every resize to
    ''' stretch to the new size.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the settings file that sits in the same folder as the running assembly. Only "add"
    ''' nodes under configuration/Usuario are looked at, and each one is matched by its key
    ''' attribute.
    ''' </summary>
    Sub Configuraciones()

        Dim Nombre As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = Nombre.Location
        Dim ArchRegistro As String = Ruta
        ArchRegistro = IO.Path.GetDirectoryName(Ruta)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(ArchRegistro & "\" & "ElriVo.xml")
        Dim Archivo As New System.Xml.XmlDocument
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' loading.
        Archivo.XmlResolver = Nothing
        Archivo.Load(infoReader.FullName)
        ' This needs both the configuration and Usuario elements to exist. If either is missing,
        ' the indexer gives Nothing and the loop fails.
        For Each elemento As Xml.XmlNode In Archivo("configuration")("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "Existencias" Then
                    ' Only the exact value "1" maximizes the form. Any other value, "0" included,
                    ' gives the normal state.
                    If elemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ExistenciasColor1" Then
                    TopLeftColor.Color = Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ExistenciasColor2" Then
                    BottomRightColor.Color = Color.FromName(elemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones, using the same file and keys so the settings round-trip. It only
    ''' overwrites values of keys already present and never adds missing ones, then saves over the
    ''' original file.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Nombre As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = Nombre.Location
        Dim ArchRegistro As String = Ruta
        ArchRegistro = IO.Path.GetDirectoryName(Ruta)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(ArchRegistro & "\" & "ElriVo.xml")
        Dim Archivo As New System.Xml.XmlDocument
        Archivo.XmlResolver = Nothing
        Archivo.Load(infoReader.FullName)
        For Each elemento As Xml.XmlNode In Archivo("configuration")("Usuario")
            If elemento.Name = "add" Then
                If elemento.Attributes.GetNamedItem("key").Value = "Existencias" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elemento.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ExistenciasColor1" Then
                    elemento.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If elemento.Attributes.GetNamedItem("key").Value = "ExistenciasColor2" Then
                    elemento.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next

        Archivo.Save(infoReader.FullName)

    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, since nested controls are not visited. Every
    ''' child, whatever its type, gets Salir on KeyPress. Types are matched by exact runtime type
    ''' name, so derived controls with other names keep their own look.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim fun As New Funcion.Funcion
        Dim Tamanofuente1 As Single
        Dim Tamanofuente2 As Single
        Dim Tamanofuente3 As Single
        Dim Tamanofuente4 As Single

        ' Each size is the configured size plus a quarter point. For example, TAMANO1 of 8 gives
        ' an 8.25 pt font.
        Tamanofuente1 = TAMANO1 + 0.25
        Tamanofuente2 = TAMANO2 + 0.25
        Tamanofuente3 = TAMANO3 + 0.25
        Tamanofuente4 = TAMANO4 + 0.25
        For Each ctl As Control In elControl.Controls
            AddHandler ctl.KeyPress, New KeyPressEventHandler(AddressOf Salir)
            If ctl.GetType.Name = "TextBox" Or _
            ctl.GetType.Name = "RadioButton" Or _
            ctl.GetType.Name = "TxtConta" Or _
            ctl.GetType.Name = "TxtMoneda" Or _
            ctl.GetType.Name = "ComboBox" Or _
            ctl.GetType.Name = "CheckedListBox" Or ctl.GetType.Name = "DataGrid" Then
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", Tamanofuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = (Color.FromArgb(CType(fun.ColorRed(CONCOLOR1), Byte), CType(fun.ColorGreen(CONCOLOR1), Byte), CType(fun.ColorBlue(CONCOLOR1), Byte)))
            End If
            If ctl.GetType.Name = "Label" Or _
                ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", Tamanofuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = (Color.FromArgb(CType(fun.ColorRed(CONCOLOR2), Byte), CType(fun.ColorGreen(CONCOLOR2), Byte), CType(fun.ColorBlue(CONCOLOR2), Byte)))
            End If
            If ctl.GetType.Name = "CheckBox" Or _
                ctl.GetType.Name = "FlatCheckBox" Then
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", Tamanofuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = (Color.FromArgb(CType(fun.ColorRed(CONCOLOR4), Byte), CType(fun.ColorGreen(CONCOLOR4), Byte), CType(fun.ColorBlue(CONCOLOR4), Byte)))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Drawing.Font("Microsoft Sans Serif", Tamanofuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = (Color.FromArgb(CType(fun.ColorRed(CONCOLOR3), Byte), CType(fun.ColorGreen(CONCOLOR3), Byte), CType(fun.ColorBlue(CONCOLOR3), Byte)))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Me.Tag must be set by the caller before the form loads, because it is the first argument of
    ''' the stock query. MakeDataStyle runs before binding so the grid picks up the "Table" style at
    ''' once. The lookup of "table" finds the same table as "Table", because DataSet table names are
    ''' matched without regard to case when they are unique.
    ''' </summary>
    Sub VerificarDatos()

        myDataSet2 = New DataSet
        Dim dsExistencias As DataSet = objProducto.existenciasVencimientos(Me.Tag, Principal.EmpCodigo)
        detexistencia = dsExistencias.Tables("Table")

        MakeDataStyle()
        dGexistencia.DataSource = dsExistencias.Tables("table")
        MakeTotales()
        ' Puts the current cell on the last row. For example, five rows give row index 4.
        Dim ultimaFila As Integer = detexistencia.Rows.Count - 1
        Dim celda As New DataGridCell(ultimaFila, 0)
        dGexistencia.CurrentCell = celda

    End Sub


    Private Sub MakeTotales()

    End Sub

    ''' <summary>
    ''' Dropping the styles and the binding before clearing rows leaves the grid empty until
    ''' VerificarDatos binds it again.
    ''' </summary>
    Sub Limpiar()

        dGexistencia.TableStyles.Clear()
        dGexistencia.DataSource = Nothing
        detexistencia.Rows.Clear()

    End Sub

    ''' <summary>
    ''' The order matters. Styling comes first, configuration is read before the data so the window
    ''' state and colours apply, and the exit button gets focus last.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        VerificarDatos()
        cmdSalir.Select()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' The character code is compared with the Keys value. Escape is 27 in both, so the
        ' comparison holds.
        Dim n As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If n = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Selects the whole text and focuses the box. An empty box gives a selection length of 0.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef txtControl As TextBox)

        txtControl.SelectionStart = 0
        txtControl.SelectionLength = Len(txtControl.Text)
        txtControl.Focus()

    End Sub

    ''' <summary>
    ''' Only the two styled columns, branch name and quantity, are shown, because a matching table
    ''' style hides every other column.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim ts As New DataGridTableStyle
        ts.MappingName = "Table"
        ts.AlternatingBackColor = Color.LightGray

        Dim TextCol As New DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Dessucursal"
        TextCol.HeaderText = "Sucursal"
        TextCol.Width = 220
        ts.GridColumnStyles.Add(TextCol)

        'Agregando Cantidad
        TextCol = New DataGridTextBoxColumn()
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 70
        ts.GridColumnStyles.Add(TextCol)

        ts.SelectionBackColor = Color.PaleGreen


        dGexistencia.ReadOnly = True

        'Adding table style to the DataGrid
        dGexistencia.TableStyles.Clear()
        dGexistencia.TableStyles.Add(ts)
    End Sub

    Private Sub dGexistencia_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGexistencia.Navigate

    End Sub

    ''' <summary>
    ''' Enter (13) closes the form from the grid. A null character is marked handled so the grid
    ''' ignores it.
    ''' </summary>
    Private Sub dGexistencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dGexistencia.KeyPress
        Dim n As Short = Microsoft.VisualBasic.Asc(e.KeyChar)
        If n = Keys.Enter Then
            Me.Close()
        End If
        If n = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closing raises Clientes_Closing, which saves the window state and colours.
    ''' </summary>
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click

        Me.Close()

    End Sub

End Class
End Namespace
