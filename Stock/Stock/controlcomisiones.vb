' Keeps records identified by an operation number with a month, a year and a date range, each with
' a table of detail lines. All data access goes through ImportarExtractoCuenta. Navigation buttons
' move Me.BindingContext(dtCodigo), and AsignarDataBinds then loads the header fields and rebuilds
' dtDetalle through CargarDetalle. Rows are added by importing them from a PlanillaOrdenTrabajo
' dialog, marked through clicks on dgdetalle, and saved, changed, deactivated or deleted as a
' whole table. The caption of cmdGrabar doubles as the mode flag: "&Grabar" for a new record and
' "&Grabar Mod." for a change. The CargarDatos flag makes the next navigation refetch the code
' list.
Namespace Stock
Partial Public Class controlcomisiones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single data-access object for this form: lists, row loads, duplicate checks, Insertar,
    ''' Modificar, Eliminar and Desactivar all go through this instance.
    ''' </summary>
    Private ImportarExtractoCuenta As New SentOTFennobex.Orden()
    Private sentFuncion As New Funcion.Funcion()
    Private sentCadena As New Funcion.Cadenas()
    ''' <summary>
    ''' True means dtCodigo must be refetched before the next navigation. VerificarDatos reloads it
    ''' and sets this to False, so consecutive navigation clicks reuse the list. Grabar, Cancelar,
    ''' Eliminar and BuscarXNumero set it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of operation numbers that the navigation buttons walk through
    ''' Me.BindingContext(dtCodigo). AsignarDataBinds binds TextBox3 to its CODOPERACION column to
    ''' read the current one.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Header row (ANHO, MES and the two comprobante dates) for the current operation number,
    ''' refetched on every AsignarDataBinds or AsignarDataBindsBuscar.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' In-memory detail lines shown in dgdetalle. The schema comes from MakeTableServicioFennobex,
    ''' and the whole table is handed to Insertar, Modificar, Eliminar and Desactivar.
    ''' </summary>
    Private dtDetalle As DataTable
    ''' <summary>
    ''' Rows returned by DsRecorrerDetalleDuplicados, shown in DgDetalle2 after cmdverificar is
    ''' clicked.
    ''' </summary>
    Private dtDuplicado As DataTable
    Private dtLinea As DataTable
    Private dtLin As DataTable
    Private Color1, Color2 As String

    ''' <summary>
    ''' 1-based number of the detail row picked for editing, with 0 meaning none. dgDetalle_MouseUp
    ''' sets it to the grid row plus one and dgDetalle2_MouseUp sets it from a match. MakeDataSet
    ''' and EliminarLinea read it, and Limpiar and Cancelar reset it.
    ''' </summary>
    Private linea As Integer
    ''' <summary>
    ''' Set to 2 when a row is picked in dgDetalle_MouseUp, and back to 0 by Limpiar, Cancelar and
    ''' EliminarLinea.
    ''' </summary>
    Private estadoDetalle As Integer
    Private newRow1 As DataRow
    ''' <summary>
    ''' Form-level counter used by the loops in dgDetalle_MouseUp and dgDetalle2_MouseUp, which
    ''' declare no local i. The other methods declare their own i and do not touch this one.
    ''' </summary>
    Private i As Integer

    Private canDecimales As Integer
    Private dias As Decimal

    Private dos As String
    Private uno As String
    Private tres As String
    Private cuatro As String
    Private cinco As String
    Private seis As String
    Private siete As String
    Private ocho As String
    Private cero As String
    Private nueve As String
    Private diez As String
    Private once As String
    Private doce As String
    Private trece As String
    Private catorce As String
    Private quince As String
    Private dieciseis As String
    Private actualizaDetalle As Boolean
    ''' <summary>
    ''' System invoice, discount and retention totals and the amount to pay for the row clicked in
    ''' dgDetalle_MouseUp. They are compared there before CONCILIAR may be toggled.
    ''' </summary>
    Private fac, des, ret, apa As Decimal
    ''' <summary>
    ''' Both detail tables are built here so that they exist before Load. Texto builds dtDetalle
    ''' again during Load, replacing this first table object.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Me.MakeTableServicioFennobex()
        Me.MakeTableDuplicados()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Forzar que el formulario se dibuje nuevamente para activar el face color cambio fuera.
        Me.Refresh()

        ' The color names are kept for _Closing, which writes them back to ElriVo.xml.
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. The Catch swallows brush failures. For example,
    ''' LinearGradientBrush throws for a rectangle of zero width or height, as when the form is
    ''' minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brochaFondo As Brush
        Try
            brochaFondo = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brochaFondo, Me.ClientRectangle)
        Catch
        Finally
            ' brochaFondo stays Nothing when the constructor threw, so this check keeps Finally
            ' from failing on Dispose.
            If Not brochaFondo Is Nothing Then
                brochaFondo.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' On every resize the detail grid style is rebuilt and the form repainted, so the gradient is
    ''' stretched to the new client size. Exceptions from MakeStyleDetalle are discarded.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeStyleDetalle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from beside the executable. Under configuration/Usuario, an add entry
    ''' keyed by the form name holds "1" for maximized; any other value restores normal size. Keys
    ''' made of the form name plus "Color1" or "Color2" hold color names for the gradient. There is
    ''' no Catch, so a missing file or section ends Load with an exception.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Exe As System.Reflection.Assembly
        Dim CII As String
        Dim d_carpeta As String
        ' The folder comes from the executing assembly's location, not the current directory, so
        ' the settings file must sit beside the assembly.
        Exe = System.Reflection.Assembly.GetExecutingAssembly()
        CII = Exe.Location
        d_carpeta = CII
        d_carpeta = System.IO.Path.GetDirectoryName(CII)
        Dim myfile As System.IO.FileInfo
        myfile = New System.IO.FileInfo(d_carpeta + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        ' With no resolver, the XmlDocument does not fetch external DTDs or entities while loading
        ' the settings.
        doc.XmlResolver = Nothing
        doc.Load(myfile.FullName)
        ' doc("configuration")("Usuario") selects child elements by name. The loop visits each
        ' child of Usuario, and the Name check skips anything that is not an add element, such as
        ' comments.
        For Each x As System.Xml.XmlNode In doc("configuration")("Usuario")
            If x.Name = "add" Then
                ' Each add element must carry key and value attributes; GetNamedItem returns
                ' Nothing for a missing one and the .Value access then throws.
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If x.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName does not fail on an unknown name. It returns a color whose
                    ' ARGB components are all zero.
                    Me.TopLeftColor.Color = Color.FromName(x.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(x.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It reloads the same file, overwrites the value of each add entry
    ''' whose key matches this form ("1" when maximized, "0" otherwise, plus the two color names),
    ''' and saves. Only entries already present are updated; none are created, so a form with no
    ''' keys in the file keeps no settings. There is no Catch, so a missing file raises during
    ''' Closing.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Exe As System.Reflection.Assembly
        Dim CII As String
        Dim d_carpeta As String
        Exe = System.Reflection.Assembly.GetExecutingAssembly()
        CII = Exe.Location
        d_carpeta = CII
        d_carpeta = System.IO.Path.GetDirectoryName(CII)
        Dim myfile As System.IO.FileInfo
        myfile = New System.IO.FileInfo(d_carpeta + "\ElriVo.xml")

        Dim doc As New System.Xml.XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load(myfile.FullName)
        For Each x As System.Xml.XmlNode In doc("configuration")("Usuario")
            If x.Name = "add" Then
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        x.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        x.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    x.Attributes.GetNamedItem("value").Value = Color1
                End If
                If x.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    x.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' Rewrites the file in place, which needs write access to the assembly's folder.
        doc.Save(myfile.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress by AddHandler in Texto. Escape (ASCII 27) closes the form,
    ''' which in turn runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Select Case keyascii
            Case 27
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Browse state: record and navigation commands on, Grabar and Cancelar off, and the four
    ''' detail icons hidden. DeshabilitarBotones sets each of these to the opposite value, so a
    ''' control added to one must be added to the other.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdverificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit state, the exact inverse of HabilitarBotones. Grabar and Cancelar become the only
    ''' active record commands and the detail icons appear.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdverificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Lazy reload of the navigation list: only when CargarDatos is True does it refetch dtCodigo
    ''' for EmpCodigo, rebind the current record and clear the flag.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            ' Empties the old table object before the variable is pointed at the freshly fetched
            ' one. Texto creates the first object so that this call has something to clear.
            dtCodigo.Rows.Clear()
            ' dtCodigo becomes a different object here, so Me.BindingContext(dtCodigo) refers to a
            ' different binding manager from now on and the old position does not carry over.
            dtCodigo = ImportarExtractoCuenta.DsRecorrerCodigo(EmpCodigo)
            Me.AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Resets the form for a new or empty record. It clears the header boxes and their Tags, the
    ''' amount editors and the PDA box, empties both detail tables in place so their schemas
    ''' survive, unbinds both grids, drops the picked line and checks RadioButton1.
    ''' </summary>
    Private Sub Limpiar()
        actualizaDetalle = True
        Me.Tag = 0
        TextBox3.Tag = 0 : TextBox3.Text = ""
        TextBox1.Tag = 0 : TextBox1.Text = ""
        TextBox2.Tag = 0 : TextBox2.Text = ""
        TextBox16.Text = "" : TxtMoneda1.Text = "" : TxtMoneda2.Text = "" : TxtMoneda3.Text = "" : TxtMoneda4.Text = "" : TxtMoneda5.Text = "" : TxtMoneda6.Text = "" : TxtMoneda7.Text = "" : TxtMoneda8.Text = ""
        dtDetalle.Rows.Clear()
        dgdetalle.DataSource = Nothing
        dgdetalle.TableStyles.Clear()
        dtDuplicado.Rows.Clear()
        DgDetalle2.DataSource = Nothing
        DgDetalle2.TableStyles.Clear()

        linea = 0 : estadoDetalle = 0
        Try
            ' The Catch absorbs the failure when the grid has no current row to unselect, for
            ' example right after its DataSource was set to Nothing.
            dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
        Catch ex As Exception
        End Try

        RadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' Clears only the eight amount editors; dtDetalle and the grid are left untouched.
    ''' </summary>
    Private Sub LimpiarDetalle()
        TxtMoneda1.Text = "" : TxtMoneda2.Text = "" : TxtMoneda3.Text = "" : TxtMoneda4.Text = "" : TxtMoneda5.Text = "" : TxtMoneda6.Text = "" : TxtMoneda7.Text = "" : TxtMoneda8.Text = ""
    End Sub

    ''' <summary>
    ''' One-time setup called from Load. It creates empty dtCodigo and dtDescripcion so that the
    ''' first Rows.Clear in VerificarDatos and AsignarDataBinds has an object to act on. It also
    ''' rebuilds dtDetalle and sets captions, fonts and tooltips. Each call adds another Salir
    ''' handler to KeyPress.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        ' Replaces the dtDetalle built in New with a new empty table of the same schema.
        MakeTableServicioFennobex()
        Label1.Text = "Mes"
        Label3.Text = "Año"
        Label28.Text = "Nº de Operación"

        Label28.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox3.ForeColor = Color.IndianRed
        LinkLabel1.Font = New Font("Microsoft Sans Serif", 13, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.ForeColor = Color.IndianRed
        TextBox2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox2.ForeColor = Color.IndianRed

        ' botones
        cmdGrabar.Text = "&Grabar"

        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub
    ''' <summary>
    ''' Order matters. Texto must run before Limpiar, because Limpiar clears dtDetalle and
    ''' dtDuplicado. Configuraciones runs after the controls are reset and can throw, which would
    ''' stop Load before HabilitarBotones.
    ''' </summary>
    Private Sub controlcomisiones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)

        Texto()
        Limpiar()
        LimpiarDetalle()

        Configuraciones()
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' The duplicate grid stays hidden until cmdverificar_Click fills it.
        DgDetalle2.Visible = False
    End Sub

    ''' <summary>
    ''' Imports detail lines. It shows PlanillaOrdenTrabajo modally, then for each row of its
    ''' dtExtractoCuenta appends a line to dtDetalle. DsVerifica is asked about the month, year and
    ''' agecod; an empty answer copies the columns in, and any returned row deletes the line again.
    ''' Example with three rows where the second agecod already exists: row one becomes Lin 1, row
    ''' two is added as Lin 2 and deleted, and row three is added as Lin 2, leaving existe at 2.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' dtExtractoCuenta is read after ShowDialog returns, and the loop runs over whatever rows
        ' it holds, whatever way the dialog was closed.
        Dim dtExtracto As New DataTable()
        ' existe counts the accepted rows; as a local Integer it starts at 0.
        Dim i, existe As Integer
        Dim dtConciliar As New DataTable
        dtExtracto.Rows.Clear()
        Dim frm As New PlanillaOrdenTrabajo
        frm.ShowDialog()
        dtExtracto = frm.dtExtractoCuenta
        frm.Dispose()
        For i = 0 To dtExtracto.Rows.Count - 1
            ' The line is added first and then filled through index lin - 1, which works because
            ' NewRow plus Rows.Add appends at the end of the collection.
            Dim lin As Integer = dtDetalle.Rows.Count + 1
            Dim newRow2 As DataRow = dtDetalle.NewRow()
            newRow2("Lin") = lin
            dtDetalle.Rows.Add(newRow2)

            dtConciliar.Rows.Clear()

            ' Passes TextBox1 (month) and TextBox2 (year) exactly as typed, so both must be filled
            ' before importing for the check to mean anything.
            dtConciliar = ImportarExtractoCuenta.DsVerifica(TextBox1.Text, TextBox2.Text, dtExtracto.Rows(i)("agecod"))
            If dtConciliar.Rows.Count = 0 Then
                dtDetalle.Rows(lin - 1)("Codoperacion") = dtExtracto.Rows(i)("Codoperacion")
                dtDetalle.Rows(lin - 1)("supcod") = dtExtracto.Rows(i)("supcod")
                dtDetalle.Rows(lin - 1)("supervisor") = dtExtracto.Rows(i)("supervisor")
                dtDetalle.Rows(lin - 1)("agecod") = dtExtracto.Rows(i)("agecod")
                dtDetalle.Rows(lin - 1)("cedula") = dtExtracto.Rows(i)("cedula")
                dtDetalle.Rows(lin - 1)("interb") = dtExtracto.Rows(i)("interb")
                dtDetalle.Rows(lin - 1)("telefono") = dtExtracto.Rows(i)("telefono")
                dtDetalle.Rows(lin - 1)("agente") = dtExtracto.Rows(i)("agente")
                dtDetalle.Rows(lin - 1)("nombre") = dtExtracto.Rows(i)("nombre")
                dtDetalle.Rows(lin - 1)("nombres") = dtExtracto.Rows(i)("nombres")
                dtDetalle.Rows(lin - 1)("nombreb") = dtExtracto.Rows(i)("nombreb")
                dtDetalle.Rows(lin - 1)("facant") = dtExtracto.Rows(i)("facant")
                dtDetalle.Rows(lin - 1)("descant") = dtExtracto.Rows(i)("descant")
                dtDetalle.Rows(lin - 1)("saldoant") = dtExtracto.Rows(i)("saldoant")
                dtDetalle.Rows(lin - 1)("comision") = dtExtracto.Rows(i)("comision")
                dtDetalle.Rows(lin - 1)("factura") = dtExtracto.Rows(i)("factura")
                dtDetalle.Rows(lin - 1)("descuento") = dtExtracto.Rows(i)("descuento")
                dtDetalle.Rows(lin - 1)("pago") = dtExtracto.Rows(i)("pago")
                dtDetalle.Rows(lin - 1)("pagoban") = dtExtracto.Rows(i)("pagoban")
                dtDetalle.Rows(lin - 1)("pagoche") = dtExtracto.Rows(i)("pagoche")
                dtDetalle.Rows(lin - 1)("pagoefe") = dtExtracto.Rows(i)("pagoefe")
                dtDetalle.Rows(lin - 1)("tcash") = dtExtracto.Rows(i)("tcash")
                dtDetalle.Rows(lin - 1)("deposito") = dtExtracto.Rows(i)("deposito")
                dtDetalle.Rows(lin - 1)("retencion") = dtExtracto.Rows(i)("retencion")
                dtDetalle.Rows(lin - 1)("apagar") = dtExtracto.Rows(i)("apagar")
                dtDetalle.Rows(lin - 1)("arecuperar") = dtExtracto.Rows(i)("arecuperar")
                dtDetalle.Rows(lin - 1)("nopag") = dtExtracto.Rows(i)("nopag")
                dtDetalle.Rows(lin - 1)("anho") = dtExtracto.Rows(i)("anho")
                dtDetalle.Rows(lin - 1)("mes") = dtExtracto.Rows(i)("mes")
                dtDetalle.Rows(lin - 1)("activo") = dtExtracto.Rows(i)("activo")
                dtDetalle.Rows(lin - 1)("nroremision") = dtExtracto.Rows(i)("nroremision")
                existe = existe + 1
            Else
                ' Delete on a row added since the table was built removes it from the collection
                ' at once, so the next imported row reuses the same Lin number.
                dtDetalle.Rows(lin - 1).Delete()
            End If
        Next
        ' When nothing was accepted the grid is left as it was, and a popup reports that the data
        ' is already registered.
        If existe > 0 Then
            Me.MakeStyleDetalle()
            ' Rows.Count is used as a Boolean: any nonzero count is True.
            If dtDetalle.Rows.Count Then
                dgdetalle.DataSource = dtDetalle
                Dim fila As Integer = dtDetalle.Rows.Count - 1
                ' Putting the current cell on the last row brings the newly appended lines into
                ' view.
                Dim currentCell1 As New DataGridCell(fila, 0)
                dgdetalle.CurrentCell = currentCell1
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        Else
            Mensajes("Los datos que desea importar ya han sido registrado !!!")
        End If
    End Sub

    ''' <summary>
    ''' Enters new-record mode. It clears everything, enables the import link and proposes the
    ''' highest CODOPERACION in COMIBAN plus one, read-only; for example, a maximum of 41 shows 42.
    ''' The number is only displayed: Grabar's Insertar call does not receive TextBox3.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()
        LinkLabel1.Enabled = True
        DgDetalle2.Visible = False
        TextBox3.Text = (Principal.funcion.Maximo("CODOPERACION", "COMIBAN") + 1)
        TextBox3.ReadOnly = True
        cmdGrabar.Text = "&Grabar"
    End Sub

    ''' <summary>
    ''' Refuses when Validar_Tabla_Sin_Empresa returns 0 for ACTIVO in COMIBANDETALLE with this
    ''' operation number. Otherwise, after a Yes, it enters edit state with the caption "&amp;Grabar
    ''' Mod.", which Grabar, Cancelar and both grid MouseUp handlers test.
    ''' </summary>
    Private Sub Modificar()

        If Principal.funcion.Validar_Tabla_Sin_Empresa("ACTIVO", "COMIBANDETALLE", "CODOPERACION", TextBox3.Text.Trim) = 0 Then
            Dim msg As String = "Esta Planilla no puede ser modificada por que ya fue Desactivada."
            Principal.Mensaje(msg, WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de modificar los datos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Importar Datos") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            ' DeshabilitarBotones has just turned cmdverificar off; it is turned back on so
            ' duplicates can be listed while modifying.
            cmdverificar.Enabled = True
            cmdGrabar.Text = "&Grabar Mod."
            ' With detail lines present the operation number is locked; with none the grid is
            ' unbound instead.
            If dtDetalle.Rows.Count > 0 Then
                TextBox3.ReadOnly = True
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' After a Yes it enters edit state and locks the month and operation number. It leaves the
    ''' cmdGrabar caption as it is, so Grabar then follows whichever mode was already set.
    ''' </summary>
    Private Sub VerificarDatosDuplicados()
        If MsgBox("Esta seguro que desea verificar los datos de la planilla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ImportarDatos Extracto Cuenta") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            If dtDetalle.Rows.Count > 0 Then
                TextBox1.ReadOnly = True
                TextBox3.ReadOnly = True
            Else
                dgdetalle.TableStyles.Clear()
                dgdetalle.DataSource = Nothing
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Checks month, year, both dates, operation number and at least one detail line, in that
    ''' order, stopping at the first missing one with a popup and a focus jump. If the save call
    ''' fails it exits while still in edit state, so the user can retry or cancel. On success it
    ''' returns to browse state and sets CargarDatos so the next navigation refetches dtCodigo.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text = "" Then
            Mensajes("Ingrese el Mes")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensajes("Ingrese el Año")
            TextBox2.Focus()
            Exit Sub
        End If
        If Fecha1.Text = "" Then
            Mensajes("Ingrese la fecha inicial")
            Fecha1.Focus()
            Exit Sub
        End If
        If Fecha2.Text = "" Then
            Mensajes("Ingrese la fecha final")
            Fecha2.Focus()
            Exit Sub
        End If
        If TextBox3.Text = "" Then
            Mensajes("Ingrese un nro de operacion")
            TextBox3.Focus()
            Exit Sub
        End If
        If dtDetalle.Rows.Count = 0 Then
            Mensajes("Ingrese la planilla de Banco")
            Exit Sub
        End If

        ' The caption is the mode flag: "&Grabar" inserts, and anything else goes to Modificar.
        If cmdGrabar.Text = "&Grabar" Then
            If ImportarExtractoCuenta.Insertar(EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle, Fecha1.Text, Fecha2.Text) Then
                Mensajes("Registro guardado correctamente")
            Else
                Mensajes("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            ' The record is identified by TextBox3. No dates are passed, so a changed date range
            ' is not sent by this call.
            If ImportarExtractoCuenta.Modificar(TextBox3.Text, EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle) Then
                Mensajes("Registro Modificado")
            Else
                Mensajes("Registro No se Modifico")
                Exit Sub
            End If
        End If
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        ' After a modification the form keeps showing the record. After an insert it is cleared
        ' and the position moves to the last row of the current dtCodigo, which has not yet been
        ' refetched.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            actualizaDetalle = False
            actualizaDetalle = True
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        End If

        ' Moves the binding to the dtCodigo row whose codoperacion equals
        ' MdBuscador.Campo_clave_tablas. With five rows and a match on the third, the loop exits
        ' with i = 3 and Position becomes 2. Without a match, i ends at Count + 1 and Position is
        ' set to Count.
        Dim i As Long
        For i = 1 To dtCodigo.Rows.Count
            If dtCodigo.Rows(i - 1).Item("codoperacion") = MdBuscador.Campo_clave_tablas Then
                Exit For
            End If
        Next
        Me.BindingContext(dtCodigo).Position = i - 1
    End Sub
    ''' <summary>
    ''' Leaves edit state and unlocks the month and operation number. When cancelling a
    ''' modification, dtDetalle is not reloaded, so amounts already written by MakeDataSet stay in
    ''' the grid until the record is loaded again. When cancelling a new record, the form is cleared
    ''' and the list refetched.
    ''' </summary>
    Private Sub Cancelar()
        HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        TextBox1.ReadOnly = False
        LinkLabel1.Enabled = False
        TextBox3.ReadOnly = False
        DgDetalle2.Visible = False
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"


            linea = 0
            estadoDetalle = 0
            Try
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            Catch ex As Exception

            End Try
        Else
            Limpiar()
            ' CargarDatos was set to True just above, so this refetches dtCodigo and
            ' AsignarDataBinds loads whichever record the new binding manager points at.
            VerificarDatos()
        End If
    End Sub

    ''' <summary>
    ''' Blocks deletion when DsValidarparaEliminar returns one or more rows for the operation
    ''' number. Otherwise, after a Yes, it passes the number and dtDetalle to Eliminar; on success
    ''' it clears the form and refetches the list. Val turns the text into a number, so an empty box
    ''' gives 0.
    ''' </summary>
    Private Sub Eliminar()
        Dim dtValidar As New DataTable
        dtValidar.Rows.Clear()
        dtValidar = ImportarExtractoCuenta.DsValidarparaEliminar(Val(TextBox3.Text))
        If dtValidar.Rows.Count >= 1 Then
            Dim msg As String = "Esta Importacion no puede ser eliminado por que ya fue Conciliado."
            Principal.Mensaje(msg, WinPopup1)
            Exit Sub
        End If

        If MsgBox("Esta seguro de eliminar los datos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Extracto de Cuenta") = MsgBoxResult.Yes Then
            If ImportarExtractoCuenta.Eliminar(Val(TextBox3.Text), dtDetalle, UsuCodigo, EmpCodigo) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensajes("Registro Eliminado")
            Else
                Mensajes("Registro no eliminado")
            End If
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Each of the four navigation methods first makes sure the list is loaded, then moves
    ''' Me.BindingContext(dtCodigo), then reloads header and detail for the new position.
    ''' </summary>
    Private Sub Primero()

        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        Me.AsignarDataBinds()
    End Sub

    Private Sub Anterior()

        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        Me.AsignarDataBinds()
    End Sub

    Private Sub Siguiente()

        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        Me.AsignarDataBinds()
    End Sub

    Private Sub Ultimo()

        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Me.AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Removes the bindings of the form and the five header controls. AsignarDataBinds adds them
    ''' again, and adding a second binding to the same property raises an ArgumentException.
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
    ''' Uses bindings as a one-time copy. Binding TextBox3 to dtCodigo pushes the current operation
    ''' number into it; that number selects the header row, whose bindings fill year, month and
    ''' dates. All bindings are then removed, so the controls keep these values but later edits do
    ''' not flow back into either table. TextBox3 must be bound before the fetch that reads its
    ''' text.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox3.DataBindings.Add(New Binding("text", dtCodigo, "CODOPERACION"))
        dtDescripcion.Rows.Clear()

        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(Val(TextBox3.Text))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobantesdesde"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobanteshasta"))

        ' Unbinding here leaves the controls holding plain values, which the user can edit for a
        ' new record without altering dtCodigo or dtDescripcion.
        LimpiarDatabinds()
        ' CargarDetalle reads TextBox3, Fecha1 and Fecha2, which the bindings above have just
        ' filled.
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds except that TextBox3 is already set by the search rather than bound
    ''' to dtCodigo, so the navigation position is not moved.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = ImportarExtractoCuenta.DsRecorrerDescripcion(Val(TextBox3.Text))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "ANHO"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "MES"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobantesdesde"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "fechacomprobanteshasta"))

        LimpiarDatabinds()
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Characters absent from StringCadena are swallowed by setting Handled. Enter moves to the
    ''' year box, and '*' (42) opens the BANCO search when the box is editable, storing the key in
    ''' Tag and the number in Text. Enter and '*' must themselves be in StringCadena, or the first
    ''' test drops them before their branches are reached.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox2.Focus()
            End If
            If keyascii = 42 And Not TextBox1.ReadOnly Then
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Campo_clave_tablas of 0 means the search was closed without a choice, and the
                ' box is left unchanged.
                If Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                End If
                keyascii = 0
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same character filter as TextBox1; Enter moves focus to the import link.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then

                LinkLabel1.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows cycle focus through TextBox3, TextBox1 and TextBox2. Handled keeps
    ''' the arrow from also moving the caret.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Hover swap: Volcar2 is shown in place of Volcar1 while the pointer is over it, and
    ''' Volcar2_MouseLeave swaps them back.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub


    ''' <summary>
    ''' Same hover swap for the delete icons; Borrar2_Click is the one that deletes the line.
    ''' </summary>
    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Works only in modification mode. The click is hit-tested to a row, and the row may change
    ''' only while its column 2 reads "0". CONCILIAR is toggled when fac - des - ret is above 0 and
    ''' at most apa. For example, fac 1000, des 100 and ret 50 give 850: with apa 900 the flag
    ''' toggles, and with apa 800 the "menor o igual" message appears. Any exception is swallowed.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgdetalle.MouseUp
        LimpiarDetalle()
        If cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Dim mi As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo
                ' hti.Row is -1 when the click misses the rows, and the indexing below then throws
                ' into the empty Catch.
                hti = mi.HitTest(e.X, e.Y)
                dgdetalle.Select(hti.Row)

                des = 0
                fac = 0
                ret = 0
                apa = 0

                ' Column 2 is codsecuencia because of the column order in MakeStyleDetalle;
                ' reordering that style changes what this test reads.
                If dgdetalle(hti.Row, 2) = "0" Then ' solo pueden modificar si es que no esta generado la secuencia.
                    ' These columns hold strings, and assigning them to Decimal converts them. An
                    ' empty or DBNull cell throws, ending the handler silently.
                    fac = dtDetalle.Rows(hti.Row).Item("facsistema")
                    des = dtDetalle.Rows(hti.Row).Item("dessistema")
                    ret = dtDetalle.Rows(hti.Row).Item("retsistema")
                    apa = dtDetalle.Rows(hti.Row).Item("apagar")
                    If (fac - des - ret) <= apa Then
                        If (fac - des - ret) > 0 Then
                            If dtDetalle.Rows(hti.Row).Item("CONCILIAR") = False Then
                                dtDetalle.Rows(hti.Row).Item("CONCILIAR") = True
                            Else
                                dtDetalle.Rows(hti.Row).Item("CONCILIAR") = False
                            End If
                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NETO A PAGAR ES IGUAL A 0 (cero)!!!")
                        End If
                    Else
                        Mensajes("NO PUEDE AUTORIZAR... NETO A PAGAR DEBE SER MENOR O IGUAL!!!")
                    End If
                    ' Realigns the grid selection with CONCILIAR for each row, so the highlighted
                    ' rows show which lines are marked.
                    For i = 0 To dtDetalle.Rows.Count - 1
                        If dtDetalle.Rows(i).Item("CONCILIAR") = True Then
                            dgdetalle.Select(i)
                        Else
                            dgdetalle.UnSelect(i)
                        End If
                    Next
                    ' Grid row 0 gives linea 1, and MakeDataSet writes back into
                    ' dtDetalle.Rows(linea - 1). Grid rows are used directly as dtDetalle indexes,
                    ' which holds while the grid shows rows in table order.
                    linea = hti.Row + 1
                    estadoDetalle = 2
                    ' Loads the row's eight editable amounts into the editors. Pressing Enter in
                    ' TxtMoneda8 later writes them back through TxtFocus and MakeDataSet.
                    TxtMoneda1.Text = dtDetalle.Rows(hti.Row).Item("facant")
                    TxtMoneda2.Text = dtDetalle.Rows(hti.Row).Item("descant")
                    TxtMoneda3.Text = dtDetalle.Rows(hti.Row).Item("saldoant")
                    TxtMoneda4.Text = dtDetalle.Rows(hti.Row).Item("comision")
                    TxtMoneda5.Text = dtDetalle.Rows(hti.Row).Item("factura")
                    TxtMoneda6.Text = dtDetalle.Rows(hti.Row).Item("descuento")
                    TxtMoneda7.Text = dtDetalle.Rows(hti.Row).Item("pago")
                    TxtMoneda8.Text = dtDetalle.Rows(hti.Row).Item("retencion")


                    dgdetalle.Select(hti.Row)

                    TxtMoneda1.Focus()
                Else
                    Mensajes("NO PUEDE MODIFICAR... YA FUE GENERADO SEGUN SECUENCIA !!!")
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Works only in modification mode. It reads column 2 of the clicked DgDetalle2 row, which is
    ''' comprobante given the column order in MakeStyleDuplicado, and looks in dtDetalle for the
    ''' first row whose trimmed Comprobante matches, recording it as linea. Unlike
    ''' dgDetalle_MouseUp, errors here are shown in a message box.
    ''' </summary>
    Private Sub dgDetalle2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle2.MouseUp
        If cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Dim comp As String
                Dim mi As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo
                hti = mi.HitTest(e.X, e.Y)
                comp = DgDetalle2(hti.Row, 2)
                DgDetalle2.Select(hti.Row)

                For i = 1 To dtDetalle.Rows.Count
                    If LTrim(comp.Trim) = LTrim(dtDetalle.Rows(i - 1).Item("Comprobante")).Trim Then
                        dgdetalle.Select(i)
                        linea = i
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds a new dtDetalle: Lin as Int64, CONCILIAR as Boolean, and strings for everything else,
    ''' amounts included, so amounts are parsed only where they are compared. facsistema, dessistema
    ''' and retsistema are added last, after nroremision. Each call replaces the table object, so
    ''' any grid bound to the old one must be rebound. The import and load loops depend on these
    ''' exact column names.
    ''' </summary>
    Private Sub MakeTableServicioFennobex()
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim Conciliar As New DataColumn("CONCILIAR", GetType(System.Boolean))
        Dim codsecuencia As New DataColumn("codsecuencia", GetType(System.String))
        Dim Codoperacion As New DataColumn("Codoperacion", GetType(System.String))
        Dim supcod As New DataColumn("supcod", GetType(System.String))
        Dim supervisor As New DataColumn("supervisor", GetType(System.String))
        Dim agecod As New DataColumn("agecod", GetType(System.String))
        Dim cedula As New DataColumn("cedula", GetType(System.String))
        Dim interb As New DataColumn("interb", GetType(System.String))
        Dim telefono As New DataColumn("telefono", GetType(System.String))
        Dim agente As New DataColumn("agente", GetType(System.String))
        Dim nombre As New DataColumn("nombre", GetType(System.String))
        Dim nombres As New DataColumn("nombres", GetType(System.String))
        Dim nombreb As New DataColumn("nombreb", GetType(System.String))
        Dim facant As New DataColumn("facant", GetType(System.String))
        Dim descant As New DataColumn("descant", GetType(System.String))
        Dim saldoant As New DataColumn("saldoant", GetType(System.String))
        Dim comision As New DataColumn("comision", GetType(System.String))
        Dim factura As New DataColumn("factura", GetType(System.String))
        Dim facSistema As New DataColumn("facsistema", GetType(System.String))
        Dim descuento As New DataColumn("descuento", GetType(System.String))
        Dim desSistema As New DataColumn("dessistema", GetType(System.String))
        Dim pago As New DataColumn("pago", GetType(System.String))
        Dim pagoban As New DataColumn("pagoban", GetType(System.String))
        Dim pagoche As New DataColumn("pagoche", GetType(System.String))
        Dim pagoefe As New DataColumn("pagoefe", GetType(System.String))
        Dim tcash As New DataColumn("tcash", GetType(System.String))
        Dim deposito As New DataColumn("deposito", GetType(System.String))
        Dim retencion As New DataColumn("retencion", GetType(System.String))
        Dim retSistema As New DataColumn("retsistema", GetType(System.String))
        Dim apagar As New DataColumn("apagar", GetType(System.String))
        Dim arecuperar As New DataColumn("arecuperar", GetType(System.String))
        Dim nopag As New DataColumn("nopag", GetType(System.String))
        Dim anho As New DataColumn("anho", GetType(System.String))
        Dim mes As New DataColumn("mes", GetType(System.String))
        Dim activo As New DataColumn("activo", GetType(System.String))
        Dim nroremision As New DataColumn("nroremision", GetType(System.String))

        ' The TableName "dtDetalle" is the MappingName that MakeStyleDetalle depends on.
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Columns.Add(Lin)
        dtDetalle.Columns.Add(Conciliar)
        dtDetalle.Columns.Add(codsecuencia)
        dtDetalle.Columns.Add(Codoperacion)
        dtDetalle.Columns.Add(supcod)
        dtDetalle.Columns.Add(supervisor)
        dtDetalle.Columns.Add(agecod)
        dtDetalle.Columns.Add(cedula)
        dtDetalle.Columns.Add(interb)
        dtDetalle.Columns.Add(telefono)
        dtDetalle.Columns.Add(agente)
        dtDetalle.Columns.Add(nombre)
        dtDetalle.Columns.Add(nombres)
        dtDetalle.Columns.Add(nombreb)
        dtDetalle.Columns.Add(facant)
        dtDetalle.Columns.Add(descant)
        dtDetalle.Columns.Add(saldoant)
        dtDetalle.Columns.Add(comision)
        dtDetalle.Columns.Add(factura)
        dtDetalle.Columns.Add(descuento)
        dtDetalle.Columns.Add(pago)
        dtDetalle.Columns.Add(pagoban)
        dtDetalle.Columns.Add(pagoche)
        dtDetalle.Columns.Add(pagoefe)
        dtDetalle.Columns.Add(tcash)
        dtDetalle.Columns.Add(deposito)
        dtDetalle.Columns.Add(retencion)
        dtDetalle.Columns.Add(apagar)
        dtDetalle.Columns.Add(arecuperar)
        dtDetalle.Columns.Add(nopag)
        dtDetalle.Columns.Add(anho)
        dtDetalle.Columns.Add(mes)
        dtDetalle.Columns.Add(activo)
        dtDetalle.Columns.Add(nroremision)
        dtDetalle.Columns.Add(facSistema)
        dtDetalle.Columns.Add(desSistema)
        dtDetalle.Columns.Add(retSistema)
    End Sub

    ''' <summary>
    ''' The column order here fixes the grid indices that other code reads: 0 Lin, 1 CONCILIAR, 2
    ''' codsecuencia, 3 agecod, 4 cedula. MappingName must equal the table name "dtDetalle" set in
    ''' MakeTableServicioFennobex, or the style is not applied.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        'Arma los estilos y columnas que aparecen en el detalle.
        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "dtDetalle"
        TableStyle1.AlternatingBackColor = Color.Wheat
        TableStyle1.AllowSorting = True
        ' With both the style and the grid read-only, cells cannot be typed into. Amounts change
        ' only through the editors, and CONCILIAR only through dgDetalle_MouseUp.
        TableStyle1.ReadOnly = True

        Dim CC0 As New DataGridTextBoxColumn
        CC0.MappingName = "Lin"
        CC0.HeaderText = "Linea"
        CC0.Width = 40
        TableStyle1.GridColumnStyles.Add(CC0)

        Dim CC1 As New DataGridBoolColumn
        CC1.MappingName = "CONCILIAR"
        CC1.HeaderText = "Estado"
        CC1.Width = 30
        CC1.Alignment = HorizontalAlignment.Center
        CC1.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC1)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "codsecuencia"
        CC0.HeaderText = "Sec.generada"
        CC0.Width = 60
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)


        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "agecod"
        CC0.HeaderText = "agecod"
        CC0.Width = 80
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "cedula"
        CC0.HeaderText = "cedula"
        CC0.Width = 80
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "interb"
        CC0.HeaderText = "interb"
        CC0.Width = 80
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "agente"
        CC0.HeaderText = "agente"
        CC0.Width = 140
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "factura"
        CC0.HeaderText = "factura"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "facSistema"
        CC0.HeaderText = "facSistema"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "descuento"
        CC0.HeaderText = "descuento"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "desSistema"
        CC0.HeaderText = "desSistema"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "retencion"
        CC0.HeaderText = "retencion"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "retsistema"
        CC0.HeaderText = "retSistema"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        TableStyle1.SelectionBackColor = Color.LightCoral
        TableStyle1.PreferredRowHeight = 25
        TableStyle1.ReadOnly = True
        dgdetalle.ReadOnly = True

        'Aticar los estilos al data grid
        dgdetalle.TableStyles.Clear()
        dgdetalle.TableStyles.Add(TableStyle1)
        dgdetalle.AllowSorting = True
    End Sub
    Private Sub EliminarLinea()
        If linea >= 0 Then
            If MsgBox("Desea eliminar esta fila del detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Extracto Cuenta") = MsgBoxResult.Yes Then
                Dim ds1 As New DataSet
                Dim i As Integer
                i = linea - 1
                ' linea is reset before the delete, so another deletion needs a fresh row click.
                linea = 0
                Try
                    dtDetalle.Rows(i).Delete()
                Catch ex As Exception
                    Mensajes("Seleccione una Linea!")
                End Try
                estadoDetalle = 0
                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i).Item("Lin") = i + 1
                Next i
            Else
                ' On No, only the grid selection is dropped; the row stays.
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            End If
        End If
        MakeStyleDetalle()
        If dtDetalle.Rows.Count Then
            dgdetalle.DataSource = dtDetalle
            Dim fila As Integer = dtDetalle.Rows.Count - 1
            Dim currentCell1 As New DataGridCell(fila, 0)
            dgdetalle.CurrentCell = currentCell1
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Brings the normal Volcar1 and Borrar1 images in front of their hover images. Focus goes to
    ''' the year box while a record is being edited (Grabar enabled) and to Nuevo otherwise.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        If cmdGrabar.Enabled Then
            TextBox2.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs MakeDataSetServicioFennobex on a new PlanillaServicioFennobex. It then rebinds
    ''' dgdetalle to dtDetalle with the current cell on the last row, or unbinds it when empty, and
    ''' resets icons and focus.
    ''' </summary>
    Public Sub AgregarDetalle()
        Dim obtabla As New PlanillaServicioFennobex
        obtabla.MakeDataSetServicioFennobex()
        If dtDetalle.Rows.Count Then
            dgdetalle.DataSource = dtDetalle
            Dim fila As Integer = dtDetalle.Rows.Count - 1
            Dim currentCell1 As New DataGridCell(fila, 0)
            dgdetalle.CurrentCell = currentCell1
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
        Me.AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' Rebuilds dtDetalle from DsRecorrerFilas for the operation number and date range currently
    ''' shown. An ESTADO of 0 gives CONCILIAR False, and any other value gives True. The system
    ''' totals come from totalcompra, totaldescuento and totalretencion. Each of the eight amounts
    ''' is placed in its TxtMoneda box, run through TextoSQL and copied back from the box text, so
    ''' the editors end up showing the last row's amounts.
    ''' </summary>
    Private Sub CargarDetalle()
        Dim dtDetalles As New DataTable()
        Dim dato As Integer
        Dim i As Integer
        Dim lin As Integer

        Me.Refresh()

        dtDetalles.Rows.Clear()
        dtDetalles = ImportarExtractoCuenta.DsRecorrerFilas(Val(TextBox3.Text), Fecha1.Text, Fecha2.Text)

        Me.Refresh()
        ' The old table is emptied and then replaced with a fresh empty one, which is why the grid
        ' is rebound at the end.
        dtDetalle.Rows.Clear()
        MakeTableServicioFennobex()
        For i = 0 To dtDetalles.Rows.Count - 1
            lin = dtDetalle.Rows.Count + 1
            Dim newRow2 As DataRow = dtDetalle.NewRow()
            newRow2("Lin") = lin
            dtDetalle.Rows.Add(newRow2)
            dtDetalle.Rows(lin - 1)("Codoperacion") = dtDetalles.Rows(i)("Codoperacion")
            ' ESTADO is compared late-bound as a number; a DBNull there throws out of
            ' CargarDetalle.
            If dtDetalles.Rows(i)("ESTADO") = 0 Then
                dtDetalle.Rows(lin - 1)("CONCILIAR") = False
            Else
                dtDetalle.Rows(lin - 1)("CONCILIAR") = True
            End If
            dtDetalle.Rows(lin - 1)("codsecuencia") = dtDetalles.Rows(i)("codsecuencia")
            dtDetalle.Rows(lin - 1)("supcod") = dtDetalles.Rows(i)("supcod")
            dtDetalle.Rows(lin - 1)("supervisor") = dtDetalles.Rows(i)("supervisor")
            dtDetalle.Rows(lin - 1)("agecod") = dtDetalles.Rows(i)("agecod")
            dtDetalle.Rows(lin - 1)("cedula") = dtDetalles.Rows(i)("cedula")
            dtDetalle.Rows(lin - 1)("interb") = dtDetalles.Rows(i)("interb")
            dtDetalle.Rows(lin - 1)("telefono") = dtDetalles.Rows(i)("telefono")
            dtDetalle.Rows(lin - 1)("agente") = dtDetalles.Rows(i)("agente")
            dtDetalle.Rows(lin - 1)("nombre") = dtDetalles.Rows(i)("nombre")
            dtDetalle.Rows(lin - 1)("nombres") = dtDetalles.Rows(i)("nombres")
            dtDetalle.Rows(lin - 1)("nombreb") = dtDetalles.Rows(i)("nombreb")
            TxtMoneda1.Text = dtDetalles.Rows(i)("facant")
            TxtMoneda2.Text = dtDetalles.Rows(i)("descant")
            TxtMoneda3.Text = dtDetalles.Rows(i)("saldoant")
            TxtMoneda4.Text = dtDetalles.Rows(i)("comision")
            TxtMoneda5.Text = dtDetalles.Rows(i)("factura")
            TxtMoneda6.Text = dtDetalles.Rows(i)("descuento")
            TxtMoneda7.Text = dtDetalles.Rows(i)("pago")
            TxtMoneda8.Text = dtDetalles.Rows(i)("retencion")


            ' Each box's TextoSQL is given its own current text; the stored column value is
            ' whatever Text holds afterwards.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)

            dtDetalle.Rows(lin - 1)("facant") = TxtMoneda1.Text
            dtDetalle.Rows(lin - 1)("descant") = TxtMoneda2.Text
            dtDetalle.Rows(lin - 1)("saldoant") = TxtMoneda3.Text
            dtDetalle.Rows(lin - 1)("comision") = TxtMoneda4.Text
            dtDetalle.Rows(lin - 1)("factura") = TxtMoneda5.Text
            dtDetalle.Rows(lin - 1)("facsistema") = dtDetalles.Rows(i)("totalcompra")
            dtDetalle.Rows(lin - 1)("descuento") = TxtMoneda6.Text
            dtDetalle.Rows(lin - 1)("dessistema") = dtDetalles.Rows(i)("totaldescuento")
            dtDetalle.Rows(lin - 1)("pago") = TxtMoneda7.Text
            dtDetalle.Rows(lin - 1)("pagoban") = dtDetalles.Rows(i)("pagoban")
            dtDetalle.Rows(lin - 1)("pagoche") = dtDetalles.Rows(i)("pagoche")
            dtDetalle.Rows(lin - 1)("pagoefe") = dtDetalles.Rows(i)("pagoefe")
            dtDetalle.Rows(lin - 1)("tcash") = dtDetalles.Rows(i)("tcash")
            dtDetalle.Rows(lin - 1)("deposito") = dtDetalles.Rows(i)("deposito")
            dtDetalle.Rows(lin - 1)("retencion") = TxtMoneda8.Text
            dtDetalle.Rows(lin - 1)("retsistema") = dtDetalles.Rows(i)("totalretencion")
            dtDetalle.Rows(lin - 1)("apagar") = dtDetalles.Rows(i)("apagar")
            dtDetalle.Rows(lin - 1)("arecuperar") = dtDetalles.Rows(i)("arecuperar")
            dtDetalle.Rows(lin - 1)("nopag") = dtDetalles.Rows(i)("nopag")
            dtDetalle.Rows(lin - 1)("anho") = dtDetalles.Rows(i)("anho")
            dtDetalle.Rows(lin - 1)("mes") = dtDetalles.Rows(i)("mes")
            dtDetalle.Rows(lin - 1)("activo") = dtDetalles.Rows(i)("activo")
            dtDetalle.Rows(lin - 1)("nroremision") = dtDetalles.Rows(i)("nroremision")
            ' dato is overwritten on each row, so only the last row's activo decides LinkLabel2.
            ' With activo values 1, 1 and 0, dato ends at 0 and the link is disabled; with no rows
            ' it stays 0.
            dato = dtDetalles.Rows(i)("activo")
        Next i


        If dato = 1 Then
            LinkLabel2.Enabled = True
        Else
            LinkLabel2.Enabled = False
        End If


        MakeStyleDetalle()
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim fila As Integer = dtDetalle.Rows.Count - 1
            Dim currentCell1 As New DataGridCell(fila, 0)
            dgdetalle.CurrentCell = currentCell1
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Builds the table for the duplicate list. Its name "dtDuplicado" is the MappingName used by
    ''' MakeStyleDuplicado, and all columns except Lin are strings.
    ''' </summary>
    Private Sub MakeTableDuplicados()
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim Codoperacion As New DataColumn("Codoperacion", GetType(System.String))
        Dim NumOperacion As New DataColumn("NumOperacion", GetType(System.String))
        Dim fecha_mov As New DataColumn("Fecha_mov", GetType(System.String))
        Dim comprobante As New DataColumn("comprobante", GetType(System.String))
        Dim tipo_mov As New DataColumn("tipo_mov", GetType(System.String))
        Dim importec As New DataColumn("importeC", GetType(System.String))
        Dim imported As New DataColumn("importeD", GetType(System.String))


        dtDuplicado = New DataTable("dtDuplicado")
        dtDuplicado.Columns.Add(Lin)
        dtDuplicado.Columns.Add(Codoperacion)
        dtDuplicado.Columns.Add(NumOperacion)
        dtDuplicado.Columns.Add(fecha_mov)
        dtDuplicado.Columns.Add(comprobante)
        dtDuplicado.Columns.Add(tipo_mov)
        dtDuplicado.Columns.Add(importec)
        dtDuplicado.Columns.Add(imported)
    End Sub

    ''' <summary>
    ''' Same as AgregarDetalle but for dtDuplicado and DgDetalle2.
    ''' </summary>
    Public Sub AgregarDetalleDuplicado()
        Dim obtabla As New PlanillaServicioFennobex
        obtabla.MakeDataSetServicioFennobex()
        If dtDuplicado.Rows.Count Then
            DgDetalle2.DataSource = dtDuplicado
            Dim fila As Integer = dtDuplicado.Rows.Count - 1
            Dim currentCell1 As New DataGridCell(fila, 0)
            DgDetalle2.CurrentCell = currentCell1
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If
        Me.AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' The Lin column has width 0, so it is hidden but keeps index 0, which puts comprobante at
    ''' index 2 where dgDetalle2_MouseUp reads it. Sorting is off, so grid rows stay in table order.
    ''' </summary>
    Private Sub MakeStyleDuplicado()
        'Arma los estilos y columnas que aparecen en el detalle.
        Dim TableStyle1 As New DataGridTableStyle
        TableStyle1.MappingName = "dtDuplicado"
        TableStyle1.AlternatingBackColor = Color.Wheat
        TableStyle1.AllowSorting = False
        TableStyle1.ReadOnly = True

        Dim CC0 As New DataGridTextBoxColumn
        CC0.MappingName = "LIN"
        CC0.HeaderText = "Linea"
        CC0.Width = 0
        TableStyle1.GridColumnStyles.Add(CC0)


        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "Fecha_mov"
        CC0.HeaderText = "Fecha"
        CC0.Width = 80
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "comprobante"
        CC0.HeaderText = "Nro Comprobante"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "Tipo_mov"
        CC0.HeaderText = "Tipo Movimiento"
        CC0.Width = 125
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)

        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "importeC"
        CC0.HeaderText = "Importe Credito"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)


        CC0 = New DataGridTextBoxColumn
        CC0.MappingName = "importeD"
        CC0.HeaderText = "Importe Debitos"
        CC0.Width = 100
        CC0.ReadOnly = True
        TableStyle1.GridColumnStyles.Add(CC0)


        TableStyle1.SelectionBackColor = Color.LightCoral
        TableStyle1.PreferredRowHeight = 25
        TableStyle1.ReadOnly = True
        DgDetalle2.ReadOnly = True

        'Aticar los estilos al data grid
        DgDetalle2.TableStyles.Clear()
        DgDetalle2.TableStyles.Add(TableStyle1)
    End Sub
    ''' <summary>
    ''' Opens the generic search over COMIBAN. A nonzero Campo_clave_tablas is taken as the chosen
    ''' operation number and loaded through AsignarDataBindsBuscar without moving the navigation
    ''' position. CargarDatos is set so the next navigation refetches the list. A zero result leaves
    ''' the form unchanged.
    ''' </summary>
    Private Sub BuscarXNumero()
        Buscar_Tabla("COMIBAN C ", "C.ANHO ", "C.CODOPERACION", "C.CODOPERACION", "Buscar Datos Importados", "", "", "", "C.MES", "MES", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox3.Text = Campo_clave_tablas
            AsignarDataBindsBuscar()
            CargarDatos = True
        End If
    End Sub

    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.EliminarLinea()
    End Sub
    ''' <summary>
    ''' Shows the text in WinPopup1 with auto-show and auto-hide. The exact string "0" is ignored
    ''' and shows nothing.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Refills dtDuplicado from DsRecorrerDetalleDuplicados for the current operation number,
    ''' taking comprobantenro into comprobante. It then applies the style, binds DgDetalle2 with the
    ''' current cell on the last row, and makes the grid visible even when it is empty.
    ''' </summary>
    Private Sub cmdverificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdverificar.Click
        Dim dtDuplicados As New DataTable
        Dim i As Integer
        ' Clearing first keeps repeated clicks from piling up the same rows.
        dtDuplicado.Rows.Clear()
        dtDuplicados = ImportarExtractoCuenta.DsRecorrerDetalleDuplicados(Val(TextBox3.Text))
        For i = 0 To dtDuplicados.Rows.Count - 1
            Dim lin As Integer = dtDuplicado.Rows.Count + 1
            Dim newRow2 As DataRow = dtDuplicado.NewRow()
            newRow2("Lin") = lin
            dtDuplicado.Rows.Add(newRow2)
            dtDuplicado.Rows(lin - 1)("Codoperacion") = dtDuplicados.Rows(i)("Codoperacion")
            dtDuplicado.Rows(lin - 1)("comprobante") = dtDuplicados.Rows(i)("comprobantenro")
            dtDuplicado.Rows(lin - 1)("Fecha_mov") = dtDuplicados.Rows(i)("Fecha_mov")
            dtDuplicado.Rows(lin - 1)("tipo_mov") = dtDuplicados.Rows(i)("tipo_mov")
            dtDuplicado.Rows(lin - 1)("importeC") = dtDuplicados.Rows(i)("importeC")
            dtDuplicado.Rows(lin - 1)("importeD") = dtDuplicados.Rows(i)("importeD")
        Next
        MakeStyleDuplicado()
        If dtDuplicado.Rows.Count Then
            DgDetalle2.DataSource = dtDuplicado
            Dim fila As Integer = dtDuplicado.Rows.Count - 1
            Dim currentCell1 As New DataGridCell(fila, 0)
            DgDetalle2.CurrentCell = currentCell1
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If
        DgDetalle2.Visible = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Accepts 1 through 12, so "0" and "13" are rejected. An empty box passes.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Val reads leading digits only, so "3a" passes as 3, while "ab" gives 0 and is rejected.
        ' A rejected value only triggers a popup and a focus request; the Validated event cannot
        ' cancel the move.
        If Val(TextBox1.Text) > 12 Or (TextBox1.Text <> "" And Val(TextBox1.Text) < 1) Then
            Mensajes("Debe ser un mes válido !!!")
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub dgdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgdetalle.Navigate

    End Sub


    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    ''' <summary>
    ''' Runs the agecod search when the box holds anything besides spaces.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length > 0 Then
            buscar_PDA()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the grid; leaving the box this way raises Validated, which runs
    ''' buscar_PDA.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            dgdetalle.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Scans dtDetalle for the first row whose trimmed agecod equals the box text as typed; that
    ''' text itself is not trimmed. On a match the current cell moves to that row, column 4. A match
    ''' on the third row exits the loop with i = 3 and selects cell (2, 4). The box is cleared
    ''' whether or not anything matched.
    ''' </summary>
    Private Sub buscar_PDA()
        Dim j As Integer = 0
        Dim i As Integer = 0
        Dim valBuscar As String
        Dim EncCliente As Integer = 0

        If dtDetalle.Rows.Count > 0 Then
            For i = 1 To dtDetalle.Rows.Count
                valBuscar = Funcion.Cadenas.AllTrim(dtDetalle.Rows(i - 1).Item("agecod"))
                If valBuscar = TextBox16.Text Then
                    EncCliente = 1
                    Exit For
                End If
            Next
        End If

        If EncCliente = 0 Then
            MsgBox("Numero de PDA Inexistente")
        Else
            j = i
            'Selecciona la fila
            Dim currentCell1 As New DataGridCell(j - 1, 4)
            dgdetalle.CurrentCell = currentCell1
        End If
        TextBox16.Text = ""

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down move through TxtMoneda1 to TxtMoneda8 in order, with Down on TxtMoneda8 wrapping
    ''' to TxtMoneda1 and Up on TxtMoneda1 going to TextBox2. Handled is not set in these amount
    ''' handlers.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same StringCadena filter as the header boxes. Enter advances to the next amount box, except
    ''' in TxtMoneda8, where it commits the row.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filter as in TxtMoneda1_KeyPress; Enter goes to TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda3.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    ''' <summary>
    ''' Filter as in TxtMoneda1_KeyPress; Enter goes to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filter as in TxtMoneda1_KeyPress; Enter goes to TxtMoneda5.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda5.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filter as in TxtMoneda1_KeyPress; Enter goes to TxtMoneda6.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda6.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TxtMoneda7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filter as in TxtMoneda1_KeyPress; Enter goes to TxtMoneda7.
    ''' </summary>
    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda7.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filter as in TxtMoneda1_KeyPress; Enter goes to TxtMoneda8.
    ''' </summary>
    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda8.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TxtMoneda8.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter here commits the edited row indirectly. It writes the marker "linea" into TxtFocus and
    ''' focuses it, and TxtFocus_GotFocus sees the marker and calls ModificarDetalle.
    ''' </summary>
    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtFocus.Text = "linea"
                TxtFocus.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtFocus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFocus.TextChanged

    End Sub

    ''' <summary>
    ''' Acts only when the marker "linea" set by TxtMoneda8_KeyPress is present, so ordinary focus
    ''' changes into TxtFocus do nothing.
    ''' </summary>
    Private Sub TxtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFocus.GotFocus
        If TxtFocus.Text = "linea" Then
            ModificarDetalle()
            ' Replacing the marker stops the next GotFocus from committing the same row again; the
            ' new text serves only as a different marker.
            TxtFocus.Text = "agregarNuevoDetalle()"
            TxtFocus.Focus()

        End If
    End Sub

    ''' <summary>
    ''' MakeDataSet writes the editors into row linea - 1 and rebinds the grid; the style and
    ''' binding are then applied again and the editors cleared. The editors are cleared even when
    ''' MakeDataSet exits early because no line was picked, so typed values are lost in that case.
    ''' </summary>
    Public Sub ModificarDetalle()
        MakeDataSet()
        MakeStyleDetalle()
        dgdetalle.DataSource = dtDetalle
        LimpiarDetalle()
    End Sub

    ''' <summary>
    ''' Writes the eight edited amounts into row linea - 1. linea must be 1 or more; otherwise
    ''' nothing is written. The system totals (facsistema, dessistema, retsistema) keep their
    ''' loaded values.
    ''' </summary>
    Private Sub MakeDataSet()
        If linea < 1 Then
            Mensajes("Seleccione una Linea!")
            Exit Sub
        End If
        dtDetalle.Rows(linea - 1)("facant") = TxtMoneda1.Text
        dtDetalle.Rows(linea - 1)("descant") = TxtMoneda2.Text
        dtDetalle.Rows(linea - 1)("saldoant") = TxtMoneda3.Text
        dtDetalle.Rows(linea - 1)("comision") = TxtMoneda4.Text
        dtDetalle.Rows(linea - 1)("factura") = TxtMoneda5.Text
        dtDetalle.Rows(linea - 1)("descuento") = TxtMoneda6.Text
        dtDetalle.Rows(linea - 1)("pago") = TxtMoneda7.Text
        dtDetalle.Rows(linea - 1)("retencion") = TxtMoneda8.Text

        ' Rebinding moves the current cell to the last row, not to the row just edited.
        Me.MakeStyleDetalle()
        If dtDetalle.Rows.Count Then
            dgdetalle.DataSource = dtDetalle
            Dim fila As Integer = dtDetalle.Rows.Count - 1
            Dim currentCell1 As New DataGridCell(fila, 0)
            dgdetalle.CurrentCell = currentCell1
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the amount editors at TxtMoneda1, and Down goes to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to Fecha1, and Down goes to the year box.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2, and '*' shows the control's own Mensaje text through
    ''' Principal.Mensaje. Neither key is marked handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha2.Focus()
        End If
        If keyascii = 42 Then
            Principal.Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter goes back to Fecha1 rather than on to another field, and '*' shows Fecha2's Mensaje
    ''' text.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.Fecha1.Focus()
        End If
        If keyascii = 42 Then
            Principal.Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Applies only in new-record mode, meaning Grabar enabled and captioned "&amp;Grabar". With
    ''' month and year both filled, a matching COMIBAN record for EmpCodigo and that month and year
    ''' blocks with a message. Otherwise any COMIBANDETALLE row with ACTIVO 1 for EmpCodigo does.
    ''' Either case only warns and returns focus to the month box; validation is not cancelled and
    ''' Grabar stays enabled.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                Dim numero As Long
                If TextBox2.Text.Length > 0 And TextBox1.Text.Length > 0 Then
                    ' The year is attached to the last argument as an extra " AND ANHO = "
                    ' condition and forced numeric by CLng(Val(...)), so "20a" becomes 20.
                    numero = Principal.funcion.Validar_Tabla("CODOPERACION", "COMIBAN", "MES", TextBox1.Text.Trim, EmpCodigo & " AND ANHO = " & CLng(Val(TextBox2.Text.Trim)) & " ")
                    If numero > 0 Then
                        Principal.Mensaje("Mes y Año de planilla ya Existe", Nothing)
                        TextBox1.Focus()
                    Else
                        numero = Principal.funcion.Validar_Tabla("CODOPERACION", "COMIBANDETALLE", "ACTIVO", 1, EmpCodigo)
                        If numero > 0 Then
                            Principal.Mensaje("Aun no se han cerrado planilla anterior... Verifique por favor!!!", Nothing)
                            TextBox1.Focus()
                        End If
                    End If
                Else
                    Principal.Mensaje("Debe ingresar Mes y Año de planilla", Nothing)
                    TextBox1.Focus()
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Needs an operation number. It passes the number, EmpCodigo, UsuCodigo, month, year and
    ''' dtDetalle to Desactivar and reports the result in the popup. CargarDetalle enables this link
    ''' only when the last loaded row has activo 1.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If TextBox3.Text.Length > 0 Then
            If ImportarExtractoCuenta.Desactivar(TextBox3.Text, EmpCodigo, UsuCodigo, TextBox1.Text, TextBox2.Text, dtDetalle) Then
                Mensajes("Registro Desactivado")
            Else
                Mensajes("Registro No se Desactivó")
            End If
        Else
            Dim msg As String = "Debe indicar el codigo de operación a desactivar"
            Principal.Mensaje(msg, Nothing)
            TextBox3.Focus()
        End If
    End Sub


    Private Sub cmdEliminar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click

    End Sub

    ''' <summary>
    ''' The toolbar click handlers below each delegate to the matching private method, which holds
    ''' the checks and state changes.
    ''' </summary>
    Private Sub cmdGrabar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdModificar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdCancelar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdNuevo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click

    End Sub

    ''' <summary>
    ''' Opens the operation-number search; see BuscarXNumero for how a choice is loaded.
    ''' </summary>
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

End Class
End Namespace
