' Lets a user build a planilla of advance rows by importing them from a PlanillaAdelantos dialog,
' then save it as a new operation, modify it, delete it or browse saved operations, with all
' database work going through ImportarExtractoCuenta. Imported rows go into dtDetalle only when
' the duplicate check by month, year, advance date and agent code finds no match. Browsing moves a
' BindingContext position over dtCodigo, and each move reloads the header into dtDescripcion and
' then the detail. The form switches between a browse mode and an edit mode, and the caption of
' cmdGrabar decides whether Grabar inserts or modifies. The CargarDatos flag defers reloading the
' operation list until the next navigation, and window state and gradient colours are read from
' and written back to an XML file beside the assembly.
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object through which every lookup, insert, modify and delete on this form is
    ''' made.
    ''' </summary>
    Dim ImportarExtractoCuenta As SentOTFennobex.OrdenAdelantos
    ''' <summary>
    ''' Set after load, save, cancel or delete; VerificarDatos reloads dtCodigo only while it is
    ''' True and then clears it, so each change triggers one reload.
    ''' </summary>
    Dim CargarDatos As Boolean

    ''' <summary>
    ''' Holds one row per saved operation; the navigation buttons move the BindingContext position
    ''' over this table.
    ''' </summary>
    Dim dtCodigo As DataTable ''dtbox
    ''' <summary>
    ''' Header row (ANHO, MES, fechaAdelanto) for the operation currently shown, refetched on every
    ''' move.
    ''' </summary>
    Dim dtDescripcion As DataTable ''dtbox
    Dim dtDetalle As DataTable 'datatabla detalle
    Dim dtDuplicado As DataTable 'datatabla Duplicados

    ''' <summary>
    ''' Colour names last recorded by ColorChanged; _Closing writes exactly these values back to the
    ''' XML file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Reset to 0 by Limpiar and by cancelling a modification.
    ''' </summary>
    Dim linea As Integer
    Dim estadoDetalle As Integer

    Dim actualizaDetalle As Boolean

    Dim Adelanto As Decimal

    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents dgdetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdverificar As System.Windows.Forms.Button
    Friend WithEvents DgDetalle2 As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Fecha4 As Fecha.Fecha

    ''' <summary>
    ''' Keeps Color1 and Color2 in step with the pickers, because _Closing saves those fields rather
    ''' than the pickers themselves.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Just refresh our form so the gradient is repainted.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' LinearGradientBrush throws on a zero-width or zero-height rectangle, as when the form is
        ' minimized; the empty Catch skips painting in that case.
        Try
            Using backBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                           Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                           System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                ' paint our background
                e.Graphics.FillRectangle(backBrush, Me.ClientRectangle)
            End Using
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds the detail grid style for the new size, ignoring any error, then repaints so the
    ''' gradient stretches over the new client area.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeStyleDetalle()

        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario in the XML file that sits in the
    ''' executing assembly's folder, and applies those meant for this form.
    ''' </summary>
    Private Sub Configuraciones()
        Dim config As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String = config.Location
        Dim dir As String = ubicacion
        dir = Path.GetDirectoryName(ubicacion)

        ' The file must exist and contain configuration/Usuario, otherwise Load or the lookup
        ' below throws and the form fails to load.
        Dim MiArchivoFile As New System.IO.FileInfo(dir + "\ElriVo.xml")
        Dim d As New XmlDocument
        d.Load(MiArchivoFile.FullName)

        For Each x As XmlNode In d("configuration")("Usuario")
            If x.Name = "add" Then
                ' An entry whose key equals the form's Name holds the window state: "1" opens
                ' maximized, any other value opens normal.
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If x.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' The two colour keys hold colour names that Color.FromName turns back into picker
                ' colours.
                If x.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(x.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If x.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(x.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the settings read by Configuraciones back into the same XML file when the form
    ''' closes; only entries that already exist are updated, none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '  busca la clave
        Dim config As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ubicacion As String = config.Location
        Dim dir As String = ubicacion
        dir = Path.GetDirectoryName(ubicacion)


        Dim MiArchivoFile As New System.IO.FileInfo(dir + "\ElriVo.xml")
        Dim d As New XmlDocument
        d.Load(MiArchivoFile.FullName)

        ''localizar

        For Each x As XmlNode In d("configuration")("Usuario")
            If x.Name = "add" Then
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for a maximized window and "0" for any other state, which is the
                    ' encoding Configuraciones expects.
                    If Me.WindowState = FormWindowState.Maximized Then
                        x.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        x.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If


                If x.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    x.Attributes.GetNamedItem("value").Value = Color1
                End If
                If x.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    x.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves over the file; a read-only or missing file raises here during closing.
        d.Save(MiArchivoFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character code 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 27 Then Close()
    End Sub

    ''' <summary>
    ''' Browse mode: saving and cancelling are disabled while new, modify, delete, search and
    ''' navigation are enabled, and the four hover images are hidden.
    ''' </summary>
    Private Sub HabilitarBotones() ''Botone del sistema
        cmdNuevo.Enabled = True : cmdModificar.Enabled = True : cmdverificar.Enabled = True : cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False : cmdEliminar.Enabled = True : cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True : cmdAnterior.Enabled = True : cmdSiguiente.Enabled = True : cmdUltimo.Enabled = True

        Volcar1.Visible = False : Volcar2.Visible = False
        Borrar1.Visible = False : Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones: only Grabar and Cancelar stay usable and
    ''' the four hover images are shown.
    ''' </summary>
    Private Sub DeshabilitarBotones() ''Botone del sistema
        cmdNuevo.Enabled = False : cmdModificar.Enabled = False : cmdverificar.Enabled = False : cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True : cmdEliminar.Enabled = False : cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False : cmdAnterior.Enabled = False : cmdSiguiente.Enabled = False : cmdUltimo.Enabled = False

        Volcar1.Visible = True : Volcar2.Visible = True
        Borrar1.Visible = True : Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Replaces dtCodigo with a fresh list of operations for the current company and rebinds, but
    ''' only when CargarDatos asks for it.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = ImportarExtractoCuenta.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty state: tags reset to 0, text cleared, both detail tables
    ''' emptied and their grids unbound and unstyled; dtDetalle and dtDuplicado must already exist.
    ''' </summary>
    Private Sub Limpiar()
        ' The form Tag and the text box Tags are set back to 0, the value TextBox1_KeyPress treats
        ' as "no lookup chosen".
        actualizaDetalle = True
        Me.Tag = 0

        TextBox3.Tag = 0 : TextBox3.Text = ""

        TextBox1.Tag = 0 : TextBox1.Text = ""
        TextBox2.Tag = 0 : TextBox2.Text = ""

        TextBox16.Text = "" : TxtMoneda1.Text = "" : TextBox4.Text = "" : TextBox5.Text = ""
        Fecha1.Text = "" : Fecha2.Text = ""

        dtDetalle.Rows.Clear()
        dgdetalle.DataSource = Nothing
        dgdetalle.TableStyles.Clear()

        dtDuplicado.Rows.Clear()
        DgDetalle2.DataSource = Nothing
        DgDetalle2.TableStyles.Clear()


        linea = 0
        estadoDetalle = 0
        ' Any error from UnSelect on a grid whose source was just removed is ignored.
        Try
            dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
        Catch ex As Exception
        End Try

        ' Also selects RadioButton1 and hides Panel4, so every new or cleared planilla starts from
        ' the same options.
        RadioButton1.Checked = True
        Panel4.Visible = False
    End Sub
    ''' <summary>
    ''' Clears only the amount and the two detail text boxes, leaving the header and the grids
    ''' untouched.
    ''' </summary>
    Private Sub LimpiarDetalle()
        TxtMoneda1.Text = "" : TextBox4.Text = "" : TextBox5.Text = ""
    End Sub

    ''' <summary>
    ''' One-time setup run on Load before Limpiar: it creates the list and header tables and builds
    ''' the detail table, then sets captions, fonts, colours and tooltips.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableAdelantosDetalle()

        Label1.Text = "Mes"
        Label3.Text = "Año"

        Label28.Text = "Nº de Operación"

        Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox3.ForeColor = Color.IndianRed

        LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13, FontStyle.Bold)

        TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.ForeColor = Color.IndianRed

        TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox2.ForeColor = Color.IndianRed

        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        ' Hooks Escape handling for the whole form.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: tables are created in Texto before Limpiar clears them, Configuraciones sets
    ''' colours before the first paint, and CargarDatos is set so the first navigation loads the
    ''' list.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajoExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call LimpiarDetalle()
        Call Configuraciones()
        CargarDatos = True
        Call HabilitarBotones()
        cmdNuevo.Focus()
        DgDetalle2.Visible = False

    End Sub

    ''' <summary>
    ''' Opens the PlanillaAdelantos dialog modally and appends each row it returns to dtDetalle,
    ''' skipping rows already registered for the same month, year, advance date and agent code.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim dtExtractoCuenta As New DataTable
        Dim puntero As Integer = 0
        Dim dtDuplicados As New DataTable
        dtExtractoCuenta.Rows.Clear()
        Dim FrmImportar As New PlanillaAdelantos ''Cargar el formulario del grid
        FrmImportar.ShowDialog()
        ' The table is read from the dialog before Dispose; if the dialog returns no rows, the
        ' loop does not run and the "already registered" message is shown.
        dtExtractoCuenta = FrmImportar.dtExtractoCuenta ''Paso el datatable de un form a otro
        FrmImportar.Dispose()
        Dim i As Integer
        For i = 0 To dtExtractoCuenta.Rows.Count - 1 ''Recorre ala grilla fila por fila
            Dim nrofila As Integer
            Dim nrofilaC As Integer
            ' The new line number is the current row count plus one, e.g. with two rows in
            ' dtDetalle the next row gets Lin 3 at index 2.
            nrofila = dtDetalle.Rows.Count + 1
            Dim filatest As DataRow 'variable carga la misma fila 
            filatest = dtDetalle.NewRow '
            filatest("Lin") = nrofila
            dtDetalle.Rows.Add(filatest) '== aumenta una fila 

            dtDuplicados.Rows.Clear()
            ' Duplicate check against the database for the month and year typed in TextBox1 and
            ' TextBox2 and this row's date and agent code; any returned row counts as a duplicate.
            dtDuplicados = ImportarExtractoCuenta.DsVerificaAdelanto(TextBox1.Text, TextBox2.Text, CStr(dtExtractoCuenta.Rows(i).Item("FechaAdelanto")), CStr(dtExtractoCuenta.Rows(i).Item("Agecod")))
            If dtDuplicados.Rows.Count = 0 Then

                dtDetalle.Rows(nrofila - 1).Item("Codoperacion") = dtExtractoCuenta.Rows(i).Item("Codoperacion")
                dtDetalle.Rows(nrofila - 1).Item("agecod") = dtExtractoCuenta.Rows(i).Item("agecod")
                dtDetalle.Rows(nrofila - 1).Item("cedula") = dtExtractoCuenta.Rows(i).Item("cedula")
                dtDetalle.Rows(nrofila - 1).Item("interb") = dtExtractoCuenta.Rows(i).Item("interb")
                dtDetalle.Rows(nrofila - 1).Item("Zona") = dtExtractoCuenta.Rows(i).Item("Zona")
                dtDetalle.Rows(nrofila - 1).Item("DesZona") = dtExtractoCuenta.Rows(i).Item("DesZona")
                dtDetalle.Rows(nrofila - 1).Item("agente") = dtExtractoCuenta.Rows(i).Item("agente")
                dtDetalle.Rows(nrofila - 1).Item("Adelanto") = dtExtractoCuenta.Rows(i).Item("Adelanto")
                dtDetalle.Rows(nrofila - 1).Item("FechaAdelanto") = dtExtractoCuenta.Rows(i).Item("FechaAdelanto")

                ' puntero counts only rows actually accepted, so it tells whether the import added
                ' anything.
                puntero = puntero + 1
            Else
                ' Deleting a row that was just added removes it from the table altogether, so the
                ' next imported row reuses the same index and line number.
                dtDetalle.Rows(nrofila - 1).Delete()
            End If

        Next
        ' Insertar receives Fecha4.Text. It is taken from the row at index 0 and is set here only
        ' when at least one detail row exists.
        If dtDetalle.Rows.Count > 0 Then
            Fecha4.Text = CStr(dtDetalle.Rows(0).Item("FechaAdelanto"))
        End If
        ' When nothing was accepted the grid is left as it was and only the warning appears.
        If puntero > 0 Then
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then

                dgdetalle.DataSource = dtDetalle
                ' Puts the grid cursor on the first column of the last row, i.e. the most recently
                ' appended line.
                Dim PosicionActual As New DataGridCell(dtDetalle.Rows.Count - 1, 0)
                dgdetalle.CurrentCell = PosicionActual

            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        Else
            Call Mensajes("Los datos que desea importar ya han sido registrados !!!")
        End If
    End Sub

    ''' <summary>
    ''' The button handlers below only forward to the matching private routine, so the same action
    ''' can be started from other code paths.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Call Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Call Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Call Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Call Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Call Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Call Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Call Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Call BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Switches to edit mode on an empty form and proposes the next operation number, the maximum
    ''' CODOPERACION in ADELANTOS plus one (e.g. 41 becomes 42), read-only so it cannot be changed.
    ''' </summary>
    Private Sub Nuevo()
        Call DeshabilitarBotones()
        Call Limpiar()
        LinkLabel1.Enabled = True
        DgDetalle2.Visible = False
        TextBox3.Text = CStr(funcion.Maximo("CODOPERACION", "ADELANTOS") + 1) ''asigna el numero maximo en la pantalla

        TextBox3.ReadOnly = True

        cmdGrabar.Text = "&Grabar"

    End Sub

    ''' <summary>
    ''' Allows editing of the operation shown only when the ACTIVO check for its CODOPERACION in
    ''' ADELANTOSDETALLE does not return 0, and only after the user confirms.
    ''' </summary>
    Private Sub Modificar()
        If funcion.Validar_Tabla_Sin_Empresa("ACTIVO", "ADELANTOSDETALLE", "CODOPERACION", TextBox3.Text.Trim) = 0 Then
            Mensaje("Esta Planilla no puede ser modificada por que ya fue Desactivada.", WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de modificar los datos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Importar Datos") = MsgBoxResult.Yes Then
            Call DeshabilitarBotones()
            ' DeshabilitarBotones disables cmdverificar, so it is turned back on for the duration
            ' of the modification.
            cmdverificar.Enabled = True
            ' This caption is the flag Grabar and Cancelar read to choose the modify path;
            ' changing the text breaks that branching.
            cmdGrabar.Text = "&Grabar Mod."

            ' With detail rows the operation number is locked; without them the grid is unbound so
            ' no stale style remains.
            If dtDetalle.Rows.Count > 0 Then
                TextBox3.ReadOnly = True
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        End If
    End Sub
    ''Verificamos los datos duplicados que existen en la base de datos y no permitimos que se guarde duplicados
    Private Sub VerificarDatosDuplicados()
        ' After confirmation enters edit mode and locks the month and operation number when detail
        ' rows exist.
        If MsgBox("Esta seguro que desea verificar los datos de la planilla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ImportarDatos Adelantos por Comisiones") = MsgBoxResult.Yes Then
            Call DeshabilitarBotones()

            If dtDetalle.Rows.Count > 0 Then
                TextBox1.ReadOnly = True : TextBox3.ReadOnly = True

            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the header and detail, then inserts or modifies depending on the cmdGrabar
    ''' caption, and on success returns to browse mode positioned on the saved operation.
    ''' </summary>
    Private Sub Grabar()

        ' The first empty field, checked in the order month, year, operation number, gets the
        ' message and the focus, and nothing is saved.
        If TextBox1.Text = "" Then
            Call Mensajes("Ingrese el Mes") : TextBox1.Focus() : Exit Sub

        ElseIf TextBox2.Text = "" Then
            Call Mensajes("Ingrese el Año") : TextBox2.Focus() : Exit Sub


        ElseIf TextBox3.Text = "" Then
            Call Mensajes("Ingrese un nro de operacion") : TextBox3.Focus() : Exit Sub


        ElseIf dtDetalle.Rows.Count = 0 Then
            Call Mensajes("Ingrese la planilla de Adelantos") : Exit Sub

        End If


        If cmdGrabar.Text = "&Grabar" Then
            ' New planillas send the whole dtDetalle plus the date in Fecha4, which the import set
            ' from the first detail row.
            If ImportarExtractoCuenta.Insertar(Principal.EmpCodigo, Principal.UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle, Fecha4.Text) = True Then
                Call Mensajes("Registro guardado correctamente")
            Else
                ' On a failed save the routine exits while still in edit mode, so the user can
                ' correct the data and try again.
                Call Mensajes("El registro no se ha guardado") : Exit Sub
            End If
        Else

            If ImportarExtractoCuenta.ModificarSoloMarcados(TextBox3.Text, Principal.EmpCodigo, Principal.UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle) = True Then
                Call Mensajes("Registro Modificado")
            Else
                Call Mensajes("Registro No se Modifico") : Exit Sub

            End If

        End If

        Call HabilitarBotones()
        LinkLabel1.Enabled = False
        cmdNuevo.Focus()
        ' The operation list is marked for reload so the next navigation sees the saved record.
        CargarDatos = True


        ' After a modification the data stays on screen and only the caption is reset; after an
        ' insert the form is cleared and the position moved to the last operation.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            actualizaDetalle = False

            actualizaDetalle = True
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        End If

        Dim i As Long
        ''Se ubica en la ultima linea 
        For i = 1 To dtCodigo.Rows.Count
            If dtCodigo.Rows(CInt(i - 1))("codoperacion") = Campo_clave_tablas Then
                Exit For
            End If
        Next
        ' With no match i ends at Count + 1, giving a position one past the end, which the binding
        ' manager keeps within range.
        Me.BindingContext(dtCodigo).Position = CInt(i - 1)
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving and unlocks the month and operation number fields.
    ''' </summary>
    Private Sub Cancelar()
        Call HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        LinkLabel1.Enabled = False
        TextBox3.ReadOnly = False
        DgDetalle2.Visible = False

        ' Cancelling a modification keeps the loaded operation and only resets the caption and
        ' detail cursor; cancelling a new planilla clears the form and reloads the operation list
        ' at once.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            linea = 0
            estadoDetalle = 0
            Try
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            Catch ex As Exception

            End Try

        Else
            Call Limpiar()
            VerificarDatos()
        End If

    End Sub

    ''' <summary>
    ''' Refuses to delete when DsValidarparaEliminar returns any row for the operation number (the
    ''' message calls it conciliated), and otherwise deletes after confirmation.
    ''' </summary>
    Private Sub Eliminar()
        Dim Dt As New DataTable
        Dt.Rows.Clear()
        ' Val reads the leading number of the text and gives 0 for empty text, so a blank field
        ' checks operation 0.
        Dt = ImportarExtractoCuenta.DsValidarparaEliminar(CLng(Val(TextBox3.Text)))
        If Dt.Rows.Count >= 1 Then
            Mensaje("Esta Importacion no puede ser eliminado por que ya fue Conciliado.", WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de eliminar los datos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Extracto de Cuenta") = MsgBoxResult.Yes Then
            ' CStr(Val(...)) normalizes the number, e.g. "0042" is passed as "42".
            If ImportarExtractoCuenta.Eliminar(CStr(Val(TextBox3.Text)), dtDetalle, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                Call Limpiar()
                ' After a successful delete the form is cleared and the list reloaded immediately
                ' rather than on the next navigation.
                CargarDatos = True
                VerificarDatos()
                Call Mensajes("Registro Eliminado")
            Else
                Call Mensajes("Registro no eliminado")
            End If
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation routine first reloads the list if CargarDatos asks for it, then moves the
    ''' position and rebinds; the binding manager keeps the position inside the list, so Anterior on
    ''' the first row stays there.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Removes existing bindings first, since adding a second binding for the same property of a
    ''' control raises an error.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()

        TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear() : TextBox3.DataBindings.Clear()
        Fecha4.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Binding TextBox3 to dtCodigo puts the current row's CODOPERACION in it, and that number then
    ''' keys the header fetch into dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()
        Call LimpiarDatabinds()

        ''Carga datos de cabecera datos/ todo lo de la cabecera
        TextBox3.DataBindings.Add(New Binding("text", dtCodigo, "CODOPERACION"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(CLng(Val(TextBox3.Text)))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha4.DataBindings.Add(New Binding("Text", dtDescripcion, "fechaAdelanto"))

        ' Bindings are removed again once the values are shown, leaving the header fields unbound,
        ' before the detail for the operation is loaded.
        Call LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds but without binding TextBox3, so it relies on TextBox3 already
    ''' holding the operation number to show.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        Call LimpiarDatabinds()

        ''Carga datos de cabecera datos/ todo lo de la cabecera
        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(CLng(Val(TextBox3.Text)))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha4.DataBindings.Add(New Binding("Text", dtDescripcion, "fechaAdelanto"))

        Call LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Suppresses any character not found in StringCadena; an allowed Enter moves on to the year,
    ''' and '*' on an editable field opens a lookup and is itself swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        ' Enter and '*' must also be in StringCadena, because the filter runs before they are
        ' checked.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                TextBox2.Focus()
            End If

            If Tecla = 42 And TextBox1.ReadOnly = False Then
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")

                ' A key of 0 means the lookup returned nothing, so the field keeps its previous
                ' tag and text.
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                End If

                Tecla = 0

            End If
        End If
        If Tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same character filter for the year field; an allowed Enter moves to the import link, the
    ''' next step after month and year.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short

        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then
                LinkLabel1.Focus()
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down cycle focus through the three header fields in the order TextBox3, TextBox1,
    ''' TextBox2 and back, each handler sending to the neighbours in that ring.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 form a hover pair: entering the first shows the second, and leaving the
    ''' second restores the first.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub


    ''' <summary>
    ''' Borrar1 and Borrar2 follow the same hover swap as the Volcar pair.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub
End Class
End Namespace
