' Windows Forms screen that builds a detail table from rows picked in a PlanillaOrdenTrabajo
' dialog and saves it through ImportarExtractoCuenta, either as a new operation or as a change to
' an existing one; it also deletes operations and steps through the saved ones. dtCodigo holds the
' list of saved operations and is walked with the form's BindingContext, while dtDetalle holds the
' rows being imported. The CargarDatos flag tells VerificarDatos to reload dtCodigo on the next
' navigation. HabilitarBotones and DeshabilitarBotones switch the form between browse and edit
' mode. The caption of cmdGrabar is what decides whether Grabar inserts or modifies. Window state
' and gradient colours are read from ElriVo.xml on Load and written back when the form closes.
Imports System.data.sqlclient
Imports System.Drawing.Printing
Imports Stock.Funcion
Imports stock.ImportaPlanilla
Imports CrystalDecisions.Windows.Forms

Namespace Stock
Partial Public Class PlanillaOrdenTrabajoExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles both colour pickers; Refresh forces OnPaintBackground to run again, so the gradient
    ''' shows the newly chosen colours at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                    BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' The colour name is stored so that Configuraciones can restore it, by name or by its hex
        ' value, when the form is next opened.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient, TopLeftColor at the top-left and
    ''' BottomRightColor at the bottom-right. Any exception from building or filling the brush is
    ''' swallowed, for example the one raised for a zero-sized client rectangle, so the background
    ''' is simply left unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim Brocha As Brush = Nothing
        Try
            Brocha = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
        Catch
        Finally
            ' Brocha is still Nothing when the brush constructor threw, so the check avoids
            ' calling Dispose on an unassigned variable.
            If Not (Brocha Is Nothing) Then
                Brocha.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' On every resize MakeStyleDetalle runs again, and any error from it is ignored. The Refresh
    ''' then repaints so the gradient stretches across the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try
            MakeStyleDetalle()
        Catch ex As Exception

        End Try

        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Each "add" entry is tested on its own against all three keys, so their order in the file
    ''' does not matter. For example, with the form named PlanillaOrdenTrabajoExcel, an entry whose
    ''' key is PlanillaOrdenTrabajoExcelColor2 sets only BottomRightColor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Config As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Directorio As String = Config.Location
        Dim Resultado As String = Directorio
        Resultado = System.IO.Path.GetDirectoryName(Directorio)
        Dim Archivo As IO.FileInfo = New IO.FileInfo(Resultado & "\ElriVo.xml")
        Dim ObjetoXML As New Xml.XmlDocument
        ObjetoXML.Load(Archivo.FullName)
        Dim ElementoXML As Xml.XmlNode
        ' Settings live in ElriVo.xml beside the executing assembly, as "add" entries under
        ' configuration/Usuario. The keys are the form name (value "1" means maximized), and the
        ' form name followed by Color1 and Color2.
        For Each ElementoXML In ObjetoXML("configuration").Item("Usuario")
            If ElementoXML.Name = "add" Then
                If ElementoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any stored value other than "1", "0" included, restores the normal window
                    ' state.
                    If ElementoXML.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If ElementoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(ElementoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If ElementoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(ElementoXML.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks the same configuration/Usuario entries as Configuraciones and overwrites the value of
    ''' any entry whose key matches. Entries are only updated, never added, so a key that is absent
    ''' from the file is never saved. Color1 and Color2 are assigned only in ColorChanged in this
    ''' code.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Configuraciones del form
        Dim Config As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Directorio As String = Config.Location
        Dim Resultado As String = Directorio
        Resultado = System.IO.Path.GetDirectoryName(Directorio)
        Dim Archivo As IO.FileInfo = New IO.FileInfo(Resultado & "\ElriVo.xml")
        Dim ObjetoXML As New Xml.XmlDocument
        ObjetoXML.Load(Archivo.FullName)
        Dim ElementoXML As Xml.XmlNode
        For Each ElementoXML In ObjetoXML("configuration").Item("Usuario")
            If ElementoXML.Name = "add" Then
                If ElementoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores "1" for maximized and "0" otherwise, which is the test
                    ' Configuraciones applies when reading.
                    If Me.WindowState = FormWindowState.Maximized Then
                        ElementoXML.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        ElementoXML.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If ElementoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ElementoXML.Attributes.GetNamedItem("value").Value = Color1
                End If
                If ElementoXML.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    ElementoXML.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves to the same path it was loaded from, replacing the whole file.
        ObjetoXML.Save(Archivo.FullName)

    End Sub

    ''' <summary>
    ''' Registered as a KeyPress handler in Texto; character code 27 is Escape, which closes the
    ''' form and so triggers _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, modify, verify, delete and search are enabled, save and cancel
    ''' are disabled, and the Volcar and Borrar controls are hidden. DeshabilitarBotones sets every
    ''' one of these to the opposite state. Grabar, after a successful save, and Cancelar both
    ''' return the form here.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.enabled = True
        cmdModificar.enabled = True
        cmdverificar.Enabled = True
        cmdGrabar.enabled = False
        cmdCancelar.enabled = False
        cmdEliminar.enabled = True
        cmdBuscar.enabled = True
        cmdPrimero.enabled = True
        cmdanterior.enabled = True
        cmdSiguiente.enabled = True
        cmdUltimo.enabled = True


        Volcar1.Visible = False
        Volcar2.Visible = false
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, entered from Nuevo, Modificar and VerificarDatosDuplicados. Only save and cancel
    ''' remain enabled, so the user cannot navigate away with unsaved detail rows.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.enabled = False
        cmdModificar.enabled = False
        cmdVerificar.Enabled = False
        cmdGrabar.enabled = True
        cmdCancelar.enabled = True
        cmdEliminar.enabled = False
        cmdBuscar.enabled = False
        cmdPrimero.enabled = False
        cmdAnterior.enabled = False
        cmdSiguiente.enabled = False
        cmdUltimo.enabled = False


        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = true
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Queries the operation list again only when CargarDatos is set, which Grabar, Cancelar and
    ''' Eliminar do. It then rebinds and clears the flag, so ordinary navigation clicks do not query
    ''' again. The Clear acts on the old table, because dtCodigo is then replaced by the table that
    ''' is returned.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = ImportarExtractoCuenta.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the header fields, their Tag values, the totals and both grids to an empty state.
    ''' UnSelect runs after the grid has been emptied, so any exception from it is ignored.
    ''' actualizaDetalle, linea and estadoDetalle are reset here as well, and Cancelar repeats the
    ''' last two.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True


        Me.Tag = 0
        TextBox3.Tag = 0
        TextBox3.text = ""
        TextBox1.Tag = 0
        TextBox1.text = ""
        TextBox2.Tag = 0
        TextBox2.text = ""
        TextBox16.text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        txtMoneda8.text = ""
        TxtMoneda18.Text = ""
        TextBox4.Text = ""
        TextBox5.text = ""
        TxtMoneda19.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""


        dtDetalle.Rows.Clear()
        dgdetalle.DataSource = Nothing
        dgdetalle.TableStyles.Clear()
        dtduplicado.rows.clear()
        Dgdetalle2.DataSource = Nothing
        Dgdetalle2.TableStyles.Clear()

        linea = 0
        estadoDetalle = 0
        Try
            dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
        Catch ex As Exception

        End Try
        RadioButton1.Checked = True
        Panel4.Visible = False
    End Sub

    ''' <summary>
    ''' Clears only the total and summary fields and leaves the header values and the grids
    ''' untouched.
    ''' </summary>
    Private Sub LimpiarDetalle()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        txtMoneda8.text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
    End Sub

    ''' <summary>
    ''' Creates dtCodigo and dtDescripcion as empty named tables, so that Limpiar and the bindings
    ''' have objects to work on before the first load. Because Texto runs once, from Load, the Salir
    ''' handler is attached only once.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTableServicioFennobex()

        Label1.Text = "Mes"
        Label3.Text = "Año"
        Label28.Text = "Nº de Operación"
        Label28.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox3.ForeColor = System.Drawing.Color.IndianRed
        LinkLabel1.Font = New Font("Microsoft Sans Serif", 13, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.ForeColor = System.Drawing.Color.IndianRed
        TextBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox2.ForeColor = System.Drawing.Color.IndianRed

        cmdGrabar.text = "&Grabar"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdanterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler KeyPress, AddressOf Salir
    End Sub


    ''' <summary>
    ''' The order matters: Texto creates the tables before Limpiar clears them, Configuraciones then
    ''' restores the window state and colours, and HabilitarBotones puts the form into browse mode.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajoExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        LimpiarDetalle()
        Configuraciones()
        HabilitarBotones()
        cmdNuevo.Focus()
        DgDetalle2.Visible = False
    End Sub


    ''' <summary>
    ''' Opens PlanillaOrdenTrabajo modally and copies each returned row into dtDetalle, unless
    ''' DsVerifica finds that agecod already registered for the month and year in TextBox1 and
    ''' TextBox2. Sw counts the rows actually copied. For example, if the dialog returns 3 rows and
    ''' 1 is already registered, 2 rows remain and Sw is 2.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim dsDetalle As New DataTable
        Dim Sw As Integer = 0
        Dim dsDetalle2 As New DataTable

        dsDetalle.Rows.Clear()


        Dim frm As PlanillaOrdenTrabajo = New PlanillaOrdenTrabajo
        frm.ShowDialog()
        dsDetalle = frm.dtExtractoCuenta
        frm.Dispose()


        For f As Integer = 0 To dsDetalle.Rows.Count - 1

            ' ft is the 1-based line number of the new row, and ft - 1 is its index. With 2 rows
            ' already present, ft is 3 and the row is written at index 2.
            Dim ft As Integer = dtDetalle.Rows.Count + 1
            Dim row As DataRow
            row = dtDetalle.NewRow
            row.Item("Lin") = ft
            dtDetalle.Rows.Add(row)

            ' The Clear acts on the previous table, because dsDetalle2 is reassigned to the table
            ' DsVerifica returns.
            dsDetalle2.Rows.Clear()

            dsDetalle2 = ImportarExtractoCuenta.DsVerifica(Textbox1.text, Textbox2.text, CStr(dsDetalle.Rows(f).Item("agecod")))

            If dsDetalle2.Rows.Count = 0 Then

                dtDetalle.Rows(ft - 1).Item("Codoperacion") = dsDetalle.Rows(f).Item("Codoperacion")
                dtDetalle.Rows(ft - 1).Item("supcod") = dsDetalle.Rows(f).Item("supcod")
                dtDetalle.Rows(ft - 1).Item("supervisor") = dsDetalle.Rows(f).Item("supervisor")
                dtDetalle.Rows(ft - 1).Item("agecod") = dsDetalle.Rows(f).Item("agecod")
                dtDetalle.Rows(ft - 1).Item("cedula") = dsDetalle.Rows(f).Item("cedula")
                dtDetalle.Rows(ft - 1).Item("interb") = dsDetalle.Rows(f).Item("interb")
                dtDetalle.Rows(ft - 1).Item("telefono") = dsDetalle.Rows(f).Item("telefono")
                dtDetalle.Rows(ft - 1).Item("agente") = dsDetalle.Rows(f).Item("agente")
                dtDetalle.Rows(ft - 1).Item("nombre") = dsDetalle.Rows(f).Item("nombre")
                dtDetalle.Rows(ft - 1).Item("nombres") = dsDetalle.Rows(f).Item("nombres")
                dtDetalle.Rows(ft - 1).Item("nombreb") = dsDetalle.Rows(f).Item("nombreb")
                dtDetalle.Rows(ft - 1).Item("facant") = dsDetalle.Rows(f).Item("facant")
                dtDetalle.Rows(ft - 1).Item("descant") = dsDetalle.Rows(f).Item("descant")
                dtDetalle.Rows(ft - 1).Item("saldoant") = dsDetalle.Rows(f).Item("saldoant")
                dtDetalle.Rows(ft - 1).Item("comision") = dsDetalle.Rows(f).Item("comision")
                dtDetalle.Rows(ft - 1).Item("factura") = dsDetalle.Rows(f).Item("factura")
                dtDetalle.Rows(ft - 1).Item("descuento") = dsDetalle.Rows(f).Item("descuento")
                dtDetalle.Rows(ft - 1).Item("pago") = dsDetalle.Rows(f).Item("pago")
                dtDetalle.Rows(ft - 1).Item("pagoban") = dsDetalle.Rows(f).Item("pagoban")
                dtDetalle.Rows(ft - 1).Item("pagobansu") = dsDetalle.Rows(f).Item("pagobansu")
                dtDetalle.Rows(ft - 1).Item("pagoche") = dsDetalle.Rows(f).Item("pagoche")
                dtDetalle.Rows(ft - 1).Item("pagoefe") = dsDetalle.Rows(f).Item("pagoefe")
                dtDetalle.Rows(ft - 1).Item("tcash") = dsDetalle.Rows(f).Item("tcash")
                dtDetalle.Rows(ft - 1).Item("deposito") = dsDetalle.Rows(f).Item("deposito")
                dtDetalle.Rows(ft - 1).Item("retencion") = dsDetalle.Rows(f).Item("retencion")
                dtDetalle.Rows(ft - 1).Item("apagar") = dsDetalle.Rows(f).Item("apagar")
                dtDetalle.Rows(ft - 1).Item("arecuperar") = dsDetalle.Rows(f).Item("arecuperar")
                dtDetalle.Rows(ft - 1).Item("nopag") = dsDetalle.Rows(f).Item("nopag")
                dtDetalle.Rows(ft - 1).Item("anho") = dsDetalle.Rows(f).Item("anho")
                dtDetalle.Rows(ft - 1).Item("mes") = dsDetalle.Rows(f).Item("mes")
                dtDetalle.Rows(ft - 1).Item("activo") = dsDetalle.Rows(f).Item("activo")
                dtDetalle.Rows(ft - 1).Item("nroremision") = dsDetalle.Rows(f).Item("nroremision")
                dtDetalle.Rows(ft - 1).Item("multa") = dsDetalle.Rows(f).Item("multa")


                Sw += 1

            Else
                ' Calling Delete on a row that was only just added removes it from the table
                ' outright, so Rows.Count, and with it the next ft, stays in step with the row
                ' indexes.
                dtDetalle.Rows(ft - 1).Delete()
            End If

        Next

        ' The grid is restyled and rebound only when at least one row was new; otherwise the user
        ' is told that everything was already registered.
        If Sw > 0 Then

            MakeStyleDetalle()

            If dtDetalle.Rows.Count <> 0 Then
                dgdetalle.DataSource = dtDetalle
                ' Puts the current cell on the last detail row, column 0, so the rows just
                ' imported are in view.
                Dim CellActual As DataGridCell = New DataGridCell((dtDetalle.Rows.Count - 1), 0)
                dgdetalle.CurrentCell = CellActual
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        Else
            Mensajes("Los datos que desea importar ya han sido registrados !!!")
        End If

    End Sub


    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub


    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub


    ''' <summary>
    ''' The new operation number is the highest CODOPERACION in COMIBAN plus one, so if the highest
    ''' is 57 the field shows 58. It is read-only so the user cannot edit it. The "&amp;Grabar"
    ''' caption makes Grabar take the insert path.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        LinkLabel1.Enabled = True
        DgDetalle2.Visible = False
        TextBox3.text = (Principal.funcion.Maximo("CODOPERACION", "COMIBAN") + 1)
        TextBox3.ReadOnly = True
        cmdGrabar.text = "&Grabar"
    End Sub


    ''' <summary>
    ''' A result of 0 from Validar_Tabla_Sin_Empresa on ACTIVO is treated as a deactivated sheet,
    ''' and changes are refused. The "&amp;Grabar Mod." caption makes Grabar take the modify path.
    ''' Grabar and Cancelar compare against the same literal, so the strings must match exactly.
    ''' </summary>
    Private Sub Modificar()
        If Principal.funcion.Validar_Tabla_Sin_Empresa("ACTIVO", "COMIBANDETALLE", "CODOPERACION", TextBox3.Text.Trim) = 0 Then
            Mensaje("Esta Planilla no puede ser modificada por que ya fue Desactivada.", WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de modificar los datos?", MsgBoxStyle.Question + vbYesNo, "Importar Datos") = MsgBoxResult.No Then
            Exit Sub
        End If
        DeshabilitarBotones()
        cmdverificar.enabled = True
        cmdGrabar.text = "&Grabar Mod."
        If dtDetalle.Rows.Count > 0 Then
            Textbox3.readonly = True
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, enters edit mode and locks the month and the operation number when
    ''' detail rows exist; otherwise it unbinds the empty grid.
    ''' </summary>
    Private Sub VerificarDatosDuplicados()
        If MsgBox("Esta seguro que desea verificar los datos de la planilla?", MsgBoxStyle.Question + vbYesNo, "ImportarDatos Extracto Cuenta") = MsgBoxResult.No Then
            Exit Sub
        End If
        DeshabilitarBotones()

        If dtDetalle.Rows.Count > 0 Then
            TextBox1.ReadOnly = True
            TextBox3.ReadOnly = True
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Checks month, year, both dates, operation number and detail rows in that order, reporting
    ''' and focusing the first one that is missing. A failed insert or modify exits while still in
    ''' edit mode, so the user can retry or cancel.
    ''' </summary>
    Private Sub Grabar()

        If TextBox1.text = "" Then
            Mensajes("Ingrese el Mes")
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.text = "" Then
            Mensajes("Ingrese el Año")
            TextBox2.Focus()
            Exit Sub
        End If

        If Fecha1.text = "" Then
            Mensajes("Ingrese la fecha inicial")
            Fecha1.Focus()
            Exit Sub
        End If

        If Fecha2.text = "" Then
            Mensajes("Ingrese la fecha final")
            Fecha2.Focus()
            Exit Sub
        End If


        If TextBox3.text = "" Then
            Mensajes("Ingrese un nro de operacion")
            TextBox3.Focus()
            Exit Sub
        End If


        If dtDetalle.Rows.Count = 0 Then
            Mensajes("Ingrese la planilla de Banco")
            Exit Sub
        End If


        ' The caption set by Nuevo or Modificar selects the path: Insertar for a new sheet, or
        ' ModificarSoloMarcados for an existing operation number.
        If cmdGrabar.text = "&Grabar" Then
            If ImportarExtractoCuenta.Insertar(EmpCodigo, UsuCodigo, TextBox1.text, TextBox2.text, dtdetalle, Fecha1.text, fecha2.text) Then
                Mensajes("Registro guardado correctamente")
            Else
                Mensajes("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If ImportarExtractoCuenta.ModificarSoloMarcados(TextBox3.text, EmpCodigo, UsuCodigo, TextBox1.text, TextBox2.text, dtDetalle) Then
                Mensajes("Registro Modificado")
            Else
                Mensajes("Registro No se Modifico")
                Exit Sub
            End If
        End If

        ' On success the form returns to browse mode, and CargarDatos makes the next
        ' VerificarDatos reload dtCodigo. After a modify only the caption is reset and the loaded
        ' data stays on screen; after an insert the form is cleared.
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.text = "&Grabar Mod." Then

            cmdGrabar.text = "&Grabar"

        Else
            Limpiar()
            actualizaDetalle = False
            actualizaDetalle = True
            Me.BindingContext(dtCodigo).position = Me.BindingContext(dtCodigo).Count - 1
        End If

        'Actualizar la posicion en la grilla
        Dim Indice As Long
        ' Searches dtCodigo for the row whose codoperacion equals Campo_clave_tablas. A match at
        ' the third row leaves Indice at 3 and sets position 2. With no match the loop ends with
        ' Indice at Count + 1, so position is set to Count.
        For Indice = 1 To dtCodigo.Rows.Count
            If dtCodigo.Rows(Indice - 1).Item("codoperacion") = Campo_clave_tablas Then
                Exit For
            End If
        Next
        Me.BindingContext(dtCodigo).position = Indice - 1

    End Sub


    ''' <summary>
    ''' Cancelling a modification keeps the loaded data and only resets the caption and the detail
    ''' line state. Cancelling a new entry clears the form, and VerificarDatos then reloads the list
    ''' because CargarDatos was just set.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        LinkLabel1.Enabled = False
        TextBox3.ReadOnly = False
        DgDetalle2.Visible = False
        If cmdGrabar.text = "&Grabar Mod." Then
            cmdGrabar.text = "&Grabar"
            linea = 0
            estadoDetalle = 0
            Try
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            Catch ex As Exception

            End Try
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub

    Private Sub Eliminar()
        Dim dsValidar As New DataTable
        dsValidar.Rows.Clear()

        ' Val keeps only the leading number, so text such as "12abc" gives 12 and non-numeric text
        ' gives 0. Any rows returned mean the import was reconciled and cannot be deleted.
        dsValidar = ImportarExtractoCuenta.DsValidarparaEliminar(CLng(Val(TextBox3.Text)))

        If dsValidar.Rows.Count >= 1 Then
            Mensaje("Esta Importacion no puede ser eliminado por que ya fue Conciliado.", WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de eliminar los datos?", MsgBoxStyle.Question + vbYesNo, "Extracto de Cuenta") = MsgBoxResult.Yes Then
            ' After a successful delete the list is reloaded at once through CargarDatos and
            ' VerificarDatos, so navigation does not land on the removed operation.
            If ImportarExtractoCuenta.Eliminar(CStr(Val(Textbox3.text)), dtDetalle, UsuCodigo, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensajes("Registro Eliminado")
            Else
                Mensajes("Registro no eliminado")
            End If
        End If
        cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Each navigation call runs VerificarDatos first, so any pending reload happens before the
    ''' position moves. AsignarDataBinds then refreshes the header and detail for the new current
    ''' row.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub


    ''' <summary>
    ''' Removes every header binding so the fields can be filled or edited without writing back into
    ''' dtCodigo or dtDescripcion.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' TextBox3 is bound first so that its text holds the current CODOPERACION, and that value is
    ''' then used to fetch dtDescripcion. The month, year and date fields are bound to the returned
    ''' row, after which all bindings are removed. The fields keep the values already pushed into
    ''' them, but later edits do not flow back into the tables. CargarDetalle then loads the rows
    ''' for that operation.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox3.DataBindings.Add(New Binding("text", dtCodigo, "CODOPERACION"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(CLng(Val(TextBox3.text)))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobantesdesde"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobanteshasta"))
        LimpiarDatabinds()
        CargarDetalle()
    End Sub
End Class
End Namespace
