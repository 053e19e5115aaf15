' Maintains the list of ficha numbers each client holds per branch (sucursal). The client comes
' either from stepping through dtCodigo, which is loaded once from the data object, or from a
' search by code. Each choice rebuilds the dtClientes detail rows and the dgdatos grid from the
' database. The TextBox3/TextBox6 entry fields feed AgregarDetalle, which checks for duplicates
' and then inserts or modifies through sentClientesCtaBancaria before reloading. The fields
' estadoDetalle and linea carry the "new line" versus "editing grid row" state between the grid
' click, the validators and the save. Window state and gradient colours are read from ElriVo.xml
' at load and written back at closing.
Namespace Stock
Partial Public Class ClientesFichas
    ''' <summary>
    ''' Single data-access object for this form: the client list, the per-client detail, and every
    ''' insert, modify and delete go through it.
    ''' </summary>
    Dim sentClientesCtaBancaria As New SentClientesFichas.ClientesFichas
    ''' <summary>
    ''' Stays True until VerificarDatos has loaded dtCodigo; setting it back to True forces the next
    ''' navigation to reload the client list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Client list walked by Primero/Anterior/Siguiente/Ultimo. Texto creates it empty, so Texto
    ''' must run before VerificarDatos clears its rows. Its CODCLIENTE, NUMCLIENTE and DESCRIPCION
    ''' columns are bound in AsignarDataBinds.
    ''' </summary>
    Dim dtCodigo As DataTable
    'DETALLE
    Dim dtClientes As New DataTable
    ''' <summary>
    ''' Colour names saved by _Closing. Only ColorChanged assigns them.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 0 means the entry fields hold a new line and 2 means a grid row was picked for editing.
    ''' dgDatos_MouseUp sets 2, and MakeDataset and Eliminardetalle set 0. It selects Insertar
    ''' versus Modificar and which duplicate checks run.
    ''' </summary>
    Dim estadoDetalle As Integer

    ''' <summary>
    ''' Index into dtClientes of the row last clicked in the grid. CargarLinea reads it, and the
    ''' duplicate check in AgregarDetalle skips that row.
    ''' </summary>
    Dim linea As Integer
    Dim newRow1 As DataRow
    ''' <summary>
    ''' Row counter used by MakeDataset. CargarDetalle and AgregarDetalle declare their own local i,
    ''' which shadows this field.
    ''' </summary>
    Dim i As Integer
    Dim tipo As Integer
    Dim adicional As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' ULTIMA value of the detail row being staged, copied into the new row by MakeDataset.
    ''' </summary>
    Dim ultimaConsulta As String
    'DETALLE

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints the gradient and records the chosen colour names. For a custom colour,
        ' Color.Name is its hex ARGB text rather than a named colour.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' An empty client area (width or height 0, as when minimized) makes the LinearGradientBrush
    ''' constructor throw. The empty Catch then skips painting, and Finally still disposes the brush
    ''' if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim LGB As System.Drawing.Brush = Nothing
        Try
            LGB = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGB, ClientRectangle)
        Catch
        Finally
            If LGB IsNot Nothing Then LGB.Dispose()
        End Try

    End Sub
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Without a repaint on resize, the gradient would keep the geometry of the previous size.
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Under configuration/Usuario, the "add"
    ''' entry keyed by the form name holds "1" for maximized. Name + "Color1" and Name + "Color2"
    ''' hold the gradient colour names. Load throws if the file is missing.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Exe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim PATH_SALIR As String = Exe.Location
        Dim PATH As String = PATH_SALIR
        PATH = System.IO.Path.GetDirectoryName(PATH_SALIR)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(PATH + "\" + "ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(infoReader.FullName)
        Dim Consultar As Xml.XmlNode
        ' The indexers return the first child element with that name. If configuration or Usuario
        ' is absent, the loop target is Nothing and the For Each throws.
        For Each Consultar In xmlDoc("configuration")("Usuario")
            If Consultar.Name = "add" Then
                If Consultar.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1" leaves the window in Normal state.
                    If Consultar.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Consultar.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(Consultar.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Consultar.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(Consultar.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: it loads the same file, overwrites the values of the three
    ''' matching add entries, and saves. A key that is not already present in the file is not
    ''' created, so that setting is simply not stored.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Exe As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim PATH_SALIR As String = Exe.Location
        Dim PATH As String = PATH_SALIR
        PATH = System.IO.Path.GetDirectoryName(PATH_SALIR)
        Dim infoReader As System.IO.FileInfo
        infoReader = New System.IO.FileInfo(PATH + "\" + "ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(infoReader.FullName)
        Dim Consultar As Xml.XmlNode
        For Each Consultar In xmlDoc("configuration")("Usuario")
            If Consultar.Name = "add" Then
                If Consultar.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' The flag is written as "1" or "0", which is the only distinction
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Consultar.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Consultar.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Consultar.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Consultar.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Consultar.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Consultar.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is rewritten even when no entry matched.
        xmlDoc.Save(infoReader.FullName)
    End Sub

#Region " Funciones "
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 (Esc) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the client list only on the first call after CargarDatos is set, so every navigation
    ''' button can call this first at no extra cost. AsignarDataBinds then shows whichever row the
    ''' binding position points at, and after a fresh load that is the first row.
    ''' </summary>
    Private Sub VerificarDatos()

        'Inicio el df y cargo los datos
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentClientesCtaBancaria.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Resets the client, the branch entry and the grid. TextBox1.Tag = 0 is the "no client" value
    ''' tested by Eliminar and passed as 0 to CargarDetalle.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        ultimaConsulta = ""
        dtClientes.Rows.Clear()
        dgdatos.DataSource = Nothing
        dgdatos.TableStyles.Clear()
    End Sub

    Private Sub Texto()

        ' MakeTable replaces dtClientes with a new table, so any detail rows added before this
        ' call are dropped.
        dtCodigo = New DataTable("CODIGO")
        MakeTable()
        Label1.Text = "Cliente"
        Label3.Text = "Sucursal"
        Label6.Text = "Nro. Ficha"

        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        Tool1.SetToolTip(cmdReporte, "Haga clik derecho para seleccionar el tipo de informe")

        ' Ocultando los formatos de reportes
        cmdReporte.Visible = False

        ' Esc handling is wired here and not by a Handles clause, so it exists only after Texto
        ' has run.
        AddHandler Me.KeyPress, AddressOf Salir


    End Sub
#End Region

    ''' <summary>
    ''' A form Tag of 0 (an unset Tag also compares equal to 0 here) opens in browse mode on the
    ''' first client. Any other Tag shows only the client whose code is already in TextBox1.Tag at
    ''' load time. Texto must precede both VerificarDatos and AsignarDataBindsBuscar because it
    ''' creates dtCodigo and dtClientes.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)

        If Me.Tag = 0 Then
            Limpiar()
            Texto()
            Configuraciones()
            VerificarDatos()
        Else
            Texto()
            Configuraciones()
            AsignarDataBindsBuscar()
        End If


    End Sub

#Region "Control"
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click

    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarDetalle()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click
        Eliminardetalle()
    End Sub

#Region " Eliminar "
    ''' <summary>
    ''' Deletes every ficha of the current client (mode 1 in the Eliminar call). It needs at least
    ''' one detail row and a non-zero client code; Val of the Tag compared with Nothing is a
    ''' comparison with 0. AgregarNuevo runs afterwards on every path, including a "No" answer.
    ''' </summary>
    Private Sub Eliminar()
        If dtClientes.Rows.Count = 0 Then
            cmdEliminar.Focus()
            Exit Sub
        End If
        If Not Val(TextBox1.Tag) = Nothing Then
            Dim Rta As Integer
            Rta = MsgBox("¿Está seguro de eliminar Todo/s lo/s registro/s?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar")
            If Rta = MsgBoxResult.Yes Then
                If sentClientesCtaBancaria.Eliminar(Val(TextBox1.Tag), TextBox1.Text, 1, TextBox3.Tag, TextBox3.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registros Eliminados")
                    ' Reload so the grid reflects the now empty detail.
                    CargarDetalle()
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        AgregarNuevo()
    End Sub

#End Region

#Region " Recorrer "
    ''' <summary>
    ''' Every navigation step first makes sure dtCodigo is loaded and then moves the CurrencyManager
    ''' for dtCodigo. The CurrencyManager clamps out-of-range positions, so Anterior on the first
    ''' row and Siguiente on the last leave the position unchanged. AsignarDataBinds then shows that
    ''' row.
    ''' </summary>
    Private Sub Primero()
        Dim position As Integer = 0
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position = position
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Dim position As Integer = BindingContext.Item(dtCodigo).Position
        position = position - 1
        BindingContext.Item(dtCodigo).Position = position
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Dim position As Integer = BindingContext.Item(dtCodigo).Position
        position = position + 1
        BindingContext.Item(dtCodigo).Position = position
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        ' With 5 clients the position becomes 4, the last row.
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
#End Region

    ''' <summary>
    ''' Buscar_Tabla reports the chosen key in Campo_clave_tablas, and 0 means the search was closed
    ''' without a choice. The client is then shown by code, and the navigation position is left
    ''' untouched.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas = 0 Then Exit Sub
        TextBox1.Tag = Campo_clave_tablas
        AsignarDataBindsBuscar()
    End Sub

    ''' <summary>
    ''' Also clears any bindings on the form itself. AsignarDataBinds depends on this so that
    ''' repeated calls do not stack duplicate bindings.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binding pushes the current dtCodigo row into TextBox1 and Label2 just long enough for
    ''' CargarDetalle to read TextBox1.Tag. The bindings are removed afterwards, so the controls
    ''' keep those values but later typing or the detail loop does not write back into dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCLIENTE"))
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "NUMCLIENTE"))
        Label2.DataBindings.Add(New Binding("Text", dtCodigo, "DESCRIPCION"))
        CargarDetalle()
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Same result as AsignarDataBinds, but it fills the number and name by looking the code up in
    ''' CLIENTES rather than binding to dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
        Label2.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
        CargarDetalle()
        LimpiarDatabinds()

    End Sub

#End Region

    ''' <summary>
    ''' Any character not in StringCadena is swallowed, so Enter (13) and * (42) act only if
    ''' StringCadena contains them. * opens the client search and fills code, number and name, but
    ''' it does not reload the grid, unlike the Buscar button.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label2.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same filter as TextBox1. Enter moves to the ficha field, and * searches branches and fills
    ''' the branch code, number and description.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same character filter; Enter moves to the ficha field.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter in the ficha field submits the line through AgregarDetalle, provided StringCadena lets
    ''' Enter through.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                AgregarDetalle()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Resolves the typed branch number to its code, and Validar_Tabla gives 0 when it is not
    ''' found. In new-line mode it then looks for an existing ficha of this client at this branch.
    ''' For example, branch code 5 builds the condition "CODSUCURSAL = 5 AND CODCLIENTE", which is
    ''' matched against the client code.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length = 0 Then Exit Sub
        TextBox3.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox3.Text, EmpCodigo)
        If TextBox3.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox3.Focus()
        Else
            Label4.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox3.Text, EmpCodigo)
        End If
        If estadoDetalle = 0 Then
            If funcion.Validar_Tabla("CODCLIENTE", "CLIENTESFICHAS", "CODSUCURSAL = " & TextBox3.Tag & " AND CODCLIENTE ", TextBox1.Tag, EmpCodigo) > 0 Then
                Mensaje("Verifique.. La ficha de esta sucursal ... Ya existe para este Cliente")
                TextBox1.Focus()
            End If
        End If
    End Sub
#Region "Detalle Datos"

    ''' <summary>
    ''' Rebuilds dtClientes for the client in TextBox1.Tag. Each fetched row is copied into the
    ''' entry controls and appended by MakeDataset, so those controls serve as the staging area, and
    ''' AgregarNuevo empties them after each row. A DBNull in any copied column makes the assignment
    ''' throw. The Catch reports it, and the rows appended so far are still shown.
    ''' </summary>
    Private Sub CargarDetalle()

        Dim dt As New DataTable

        ' Val makes an empty or unset Tag query client 0.
        dt = sentClientesCtaBancaria.DsRecorrerDescripcion(EmpCodigo, Val(TextBox1.Tag))

        AgregarNuevo()

        ' Clearing first keeps repeated reloads from duplicating lines.
        dtClientes.Rows.Clear()

        Try
            Dim i As Integer

            For i = 0 To dt.Rows.Count - 1

                TextBox1.Tag = dt.Rows(i)("CODCLIENTE")
                TextBox3.Tag = dt.Rows(i)("CODSUCURSAL")
                TextBox3.Text = dt.Rows(i)("NUMSUCURSAL")
                Label4.Text = dt.Rows(i)("DESSUCURSAL")
                TextBox6.Text = dt.Rows(i)("NUMFICHA")
                ultimaConsulta = dt.Rows(i)("ULTIMA")
                MakeDataset()
                AgregarNuevo()

            Next


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
            MakeStyle()

            ' An Integer count used as a Boolean: any non-zero count is True.
            If dtClientes.Rows.Count Then
                dgdatos.DataSource = dtClientes

                Dim fil As Integer = dtClientes.Rows.Count - 1
                Dim Col As Integer = 0
                ' Puts the current cell on column 0 of the last row, the most recently appended
                ' line.
                Dim cel As New DataGridCell(fil, Col)
                dgdatos.CurrentCell = cel

            Else
                dgdatos.TableStyles.Clear()
                dgdatos.DataSource = Nothing
            End If
            ' Leaves the entry fields empty and focus on the branch field after every reload.
            AgregarNuevo()

        End Try
    End Sub


    ''' <summary>
    ''' The table name must equal MakeStyle's MappingName "dtClientes", or the grid would ignore the
    ''' style and show every column. LIN holds the 1-based line number.
    ''' </summary>
    Private Sub MakeTable()
        dtClientes = New DataTable("dtClientes")

        dtClientes.Clear()

        Dim column As New DataColumn("LIN", GetType(Long))
        Dim column1 As New DataColumn("CODIGO", GetType(String))
        Dim column2 As New DataColumn("CODSUCURSAL", GetType(String))
        Dim column3 As New DataColumn("NUMSUCURSAL", GetType(String))
        Dim column4 As New DataColumn("DESSUCURSAL", GetType(String))
        Dim column5 As New DataColumn("NUMFICHA", GetType(String))
        Dim column6 As New DataColumn("ULTIMA", GetType(String))

        dtClientes.Columns.Add(column)
        dtClientes.Columns.Add(column1)
        dtClientes.Columns.Add(column2)
        dtClientes.Columns.Add(column3)
        dtClientes.Columns.Add(column4)
        dtClientes.Columns.Add(column5)
        dtClientes.Columns.Add(column6)
    End Sub


    ''' <summary>
    ''' Appends one detail row from the entry controls and returns the form to new-line mode. LIN is
    ''' the count plus one: with 3 rows, the new row gets LIN 4 and sits at index 3, which is what
    ''' Rows(i - 1) addresses. This holds because rows are only ever appended or cleared together.
    ''' </summary>
    Private Sub MakeDataset()
        linea = 0
        estadoDetalle = 0
        i = dtClientes.Rows.Count + 1
        newRow1 = dtClientes.NewRow
        newRow1.Item("LIN") = i
        dtClientes.Rows.Add(newRow1)
        dtClientes.Rows(i - 1).Item("CODIGO") = TextBox1.Tag
        dtClientes.Rows(i - 1).Item("CODSUCURSAL") = TextBox3.Tag
        dtClientes.Rows(i - 1).Item("NUMSUCURSAL") = TextBox3.Text
        dtClientes.Rows(i - 1).Item("DESSUCURSAL") = Label4.Text
        dtClientes.Rows(i - 1).Item("NUMFICHA") = TextBox6.Text
        dtClientes.Rows(i - 1).Item("ULTIMA") = ultimaConsulta
    End Sub

    ''' <summary>
    ''' Only branch, ficha and last-consultation columns are displayed; the codes remain in the
    ''' table for CargarLinea. Turning sorting off keeps each grid row index equal to its dtClientes
    ''' index, which linea depends on.
    ''' </summary>
    Private Sub MakeStyle()
        Dim tStyle As New DataGridTableStyle
        tStyle.MappingName = "dtClientes"
        tStyle.AlternatingBackColor = Color.LightGray
        tStyle.AllowSorting = False
        tStyle.ReadOnly = True

        Dim tcNombre As New DataGridTextBoxColumn
        tcNombre.MappingName = "DESSUCURSAL"
        tcNombre.HeaderText = "Sucursal"
        tcNombre.Width = 180
        tStyle.GridColumnStyles.Add(tcNombre)

        Dim tcCodigo As New DataGridTextBoxColumn
        tcCodigo.MappingName = "NUMFICHA"
        tcCodigo.HeaderText = "Ficha"
        tcCodigo.Width = 237
        tStyle.GridColumnStyles.Add(tcCodigo)

        Dim tcNombre2 As New DataGridTextBoxColumn
        tcNombre2.MappingName = "ULTIMA"
        tcNombre2.HeaderText = "Ultima Consulta"
        tcNombre2.Width = 237
        tStyle.GridColumnStyles.Add(tcNombre2)

        tStyle.SelectionBackColor = Color.PaleGreen
        dgdatos.ReadOnly = True
        dgdatos.TableStyles.Clear()
        dgdatos.TableStyles.Add(tStyle)

    End Sub
    ''' <summary>
    ''' Requires a branch and a ficha number, rejects duplicates within the grid and in the
    ''' database, then inserts (new mode) or modifies (mode 2) and reloads. Any failure exits with
    ''' the fields and mode intact so the user can retry.
    ''' </summary>
    Private Sub AgregarDetalle()
        Dim i As Integer
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox6.Text = "" Then
            Mensaje("Ingrese el Nro. de Ficha")
            TextBox6.Focus()
            Exit Sub
        Else


            Dim lim As Integer = dtClientes.Rows.Count
            For i = 1 To lim
                ' In edit mode the edited row itself is skipped and the input is trimmed: with 3
                ' rows and linea 1, only rows 0 and 2 are compared. In new mode every row is
                ' compared against the untrimmed input. Any other estadoDetalle value checks
                ' nothing.
                If estadoDetalle = 2 And Not i - 1 = linea Then

                    If dtClientes.Rows(i - 1).Item("numficha") = TextBox6.Text.Trim Then
                        Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                        TextBox6.Focus()
                        Exit Sub
                    End If
                Else
                    If estadoDetalle = 0 Then

                        If dtClientes.Rows(i - 1).Item("numficha") = TextBox6.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' The ficha may not belong to a different client, in either CLIENTES or
            ' CLIENTESfichas. For client 12 the condition built is "CODCLIENTE <> 12 AND
            ' NUMFICHA", compared with the typed number.
            If funcion.Validar_Tabla_cod_string("CODCLIENTE", "CLIENTES", "CODCLIENTE <> " & Val(TextBox1.Tag) & " AND NUMFICHA", TextBox6.Text, EmpCodigo) Then
                Mensaje("Este Numero de Ficha pertenece a otro Cliente")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If

            If funcion.Validar_Tabla_cod_string("CODCLIENTE", "CLIENTESfichas", "CODCLIENTE <> " & Val(TextBox1.Tag) & " AND NUMFICHA", TextBox6.Text, EmpCodigo) Then
                Mensaje("Este Numero de Ficha pertenece a otro Cliente")
                TextBox6.Text = ""
                TextBox6.Focus()
                Exit Sub
            End If

            'INSERT TABLAS
            If estadoDetalle <> 2 Then
                If sentClientesCtaBancaria.Insertar(Val(TextBox1.Tag), TextBox1.Text, CLng(TextBox3.Tag), TextBox3.Text, TextBox6.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            Else

                If sentClientesCtaBancaria.Modificar(TextBox1.Tag, TextBox1.Text, TextBox3.Tag, TextBox3.Text, TextBox6.Text, UsuCodigo, EmpCodigo) = True Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Exit Sub
                End If
            End If
            ' Unlocks the branch field that CargarLinea locked. The reload then resets
            ' estadoDetalle to 0 through MakeDataset.
            TextBox3.ReadOnly = False
            AgregarNuevo()
            CargarDetalle()
        End If

    End Sub

    ''' <summary>
    ''' Clears only the branch and ficha entry; the client is kept. TextBox3.Tag = 0 is what
    ''' Eliminardetalle reads as "no line selected". estadoDetalle is not changed here.
    ''' </summary>
    Private Sub AgregarNuevo()

        TextBox3.Tag = 0
        TextBox3.Text = ""
        TextBox6.Text = ""
        Label4.Text = ""
        TextBox3.Focus()

    End Sub

    ''' <summary>
    ''' Copies grid row linea into the entry fields and locks the branch, so an edit can change only
    ''' the ficha number for that client and branch.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox3.ReadOnly = True
        TextBox1.Tag = dtClientes.Rows(linea).Item("CODIGO")
        TextBox3.Tag = dtClientes.Rows(linea).Item("CODSUCURSAL")
        TextBox3.Text = dtClientes.Rows(linea).Item("NUMSUCURSAL")
        Label4.Text = dtClientes.Rows(linea).Item("DESSUCURSAL")
        TextBox6.Text = dtClientes.Rows(linea).Item("NUMFICHA")

    End Sub
    ''' <summary>
    ''' Deletes one ficha of the current client at the loaded branch (mode 2). A branch code of 0
    ''' means no line was picked, so it only prompts; any error from UnSelect is ignored. After the
    ''' confirmation prompt, on either answer, edit mode ends and the branch field is unlocked.
    ''' </summary>
    Private Sub Eliminardetalle()
        If linea < 0 Then Exit Sub
        If TextBox3.Tag = 0 Then
            Try
                dgdatos.UnSelect(dgdatos.CurrentRowIndex)
            Catch ex As Exception
            Finally
                Mensaje("Seleccione una Linea!")
                TextBox3.Focus()
            End Try
            Exit Sub
        Else
            Dim Rta As Integer
            Rta = MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Eliminar")
            If Rta = MsgBoxResult.Yes Then
                Try

                    If sentClientesCtaBancaria.Eliminar(Val(TextBox1.Tag), TextBox1.Text, 2, TextBox3.Tag, TextBox3.Text, UsuCodigo, EmpCodigo) = True Then
                        AgregarNuevo()
                        CargarDetalle()
                        Mensaje("Registro Eliminado")
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!")
                End Try
            Else
                dgdatos.UnSelect(dgdatos.CurrentRowIndex)
            End If
            estadoDetalle = 0
            TextBox3.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' A click outside any row gives a hit-test Row of -1, which makes the selection or CargarLinea
    ''' throw. The Catch then restores the previous linea. Focus always ends on the ficha field so
    ''' an edit can start at once.
    ''' </summary>
    Private Sub dgDatos_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgdatos.MouseUp
        Dim rowAnterior As Integer
        Try
            Dim dg As DataGrid = sender
            Dim hi As DataGrid.HitTestInfo
            hi = dg.HitTest(e.X, e.Y)
            rowAnterior = linea
            linea = hi.Row
            dgdatos.Select(hi.Row)
            estadoDetalle = 2
            CargarLinea()
        Catch ex As Exception
            linea = rowAnterior
        Finally
            TextBox6.Focus()
        End Try
    End Sub
    ''' <summary>
    ''' Hover swaps each button for its second image; the visible "2" control is the one whose Click
    ''' runs the action.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

#End Region

    ''' <summary>
    ''' Empties the screen and forces the client list to reload from the database.
    ''' </summary>
    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Up and Down move focus around the cycle TextBox1, TextBox3, TextBox6; Down from TextBox6
    ''' wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub


    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click
    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub dgdatos_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgdatos.Navigate

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
    End Sub


    Private Sub TextBox6_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox6.Validating

    End Sub
End Class
End Namespace
