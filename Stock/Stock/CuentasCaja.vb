' Maintains the cash accounts (CUENTACAJA) of the current company. Each account number groups
' lines, and each line pairs a branch, a ledger account, a payment form and an order. The list of
' account numbers is loaded once into ds and stepped through with the BindingContext position. For
' the current account, its rows are fetched into DsMover and copied into the text boxes by binding
' and then unbinding at once. The same lines are copied into dtCarga for the dGdetalle grid, where
' a click loads a line back into the fields so it can be saved or deleted on its own. Window state
' and the two gradient colours are read from ElriVo.xml on load and written back on close.
Imports BD.ABD
Imports System.Windows.Forms.DialogResult
Imports System.Windows.Forms
Imports System.IO
Imports System.Environment
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class CuentasCaja
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' sentFuncion does the generic lookups used all through the form. The form treats a
    ''' Validar_Tabla result of 0 as "not found", and Descripcion_Tabla gives the matching
    ''' description.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Every read and write of the cash-account data goes through SentCuentasCaja: the account
    ''' list, the rows for one account, inserts, existence checks and deletes.
    ''' </summary>
    Dim SentCuentasCaja As New SentCuentasCaja.CuentasCaja
    Dim sentVentas As New SentVentas.Ventas
    Dim sentiva As New SentIva.Iva
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' While True, the next VerificarDatos call reloads ds. It starts True so the first load
    ''' happens, and Cancelar and Eliminar set it again to refresh after changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' ds holds the list walked by the navigation buttons. DsMover holds the rows fetched for the
    ''' account on screen and is replaced on every move or search.
    ''' </summary>
    Dim ds, DsMover, dsdatos As New DataSet
    ''' <summary>
    ''' Names of the two gradient colours, written into ElriVo.xml by the closing handler. They are
    ''' assigned only in ColorChanged.
    ''' </summary>
    Private color1, color2 As String
    Private da As SqlClient.SqlDataAdapter
    Dim ser As New BD.ABD
    Dim sql As String
    Dim dtprecio As DataTable
    Dim decimales, candecimales As Integer
    Dim codmoneda As Long
    ''' <summary>
    ''' 1 while CheckBox1 is ticked and 0 otherwise. It is passed to Insertar with each saved line.
    ''' </summary>
    Dim enoferta As Byte = 0
    Private CodCuentaCaja As Long
    ''' <summary>
    ''' Data source of the detail grid. texto replaces it with a fresh table through MakeTableCarga,
    ''' and CargarGrilla refills its rows.
    ''' </summary>
    Dim dtCarga As New DataTable
    Dim newRow1 As DataRow

#Region " CODIGO AUTOGENERADO "

    ''' <summary>
    ''' Reads ElriVo.xml in the executable's folder. The file and its configuration/Usuario element
    ''' must exist, and every add node must carry a key attribute, or loading the form throws. A
    ''' value of "1" means maximised; any other value means normal.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Ar As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Sr As String = Ar.Location
        Sr = System.IO.Path.GetDirectoryName(Sr)
        Dim AppArchivoBd As New IO.FileInfo(Sr & "\ElriVo.xml")
        Dim XMLDoc As New System.Xml.XmlDocument()
        XMLDoc.Load(AppArchivoBd.FullName)
        Dim nodoRef As System.Xml.XmlNode
        ' Only direct children of configuration/Usuario are examined, and only those named add. A
        ' key matching none of the three names checked here is ignored.
        For Each nodoRef In XMLDoc("configuration")("Usuario")
            If nodoRef.Name = "add" Then
                If nodoRef.Attributes.GetNamedItem("key").Value = "CuentasCaja" Then
                    If nodoRef.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If nodoRef.Attributes.GetNamedItem("key").Value = "CuentasCajaColor1" Then
                    ' The names read back here are the ones ColorChanged stored from Color.Name,
                    ' so a saved name turns back into the same colour.
                    Me.TopLeftColor.Color = Color.FromName(nodoRef.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodoRef.Attributes.GetNamedItem("key").Value = "CuentasCajaColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodoRef.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Hooks Salir to each child so that Escape closes the form, then sets fonts and colours. Only
    ''' the direct children of elControl are visited, not controls nested inside them. The style is
    ''' chosen by the exact runtime type name, so a derived control class with another name keeps
    ''' its designer settings. Each size is the configured TAMANO value plus 0.25 point; for
    ''' example, a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sent As New Funcion.Funcion
        Dim fu As Single = TAMANO1 + 0.25
        Dim fu2 As Single = TAMANO2 + 0.25
        Dim fu3 As Single = TAMANO3 + 0.25
        Dim fu4 As Single = TAMANO4 + 0.25
        Dim Ctrl As Control
        For Each Ctrl In elControl.Controls
            AddHandler Ctrl.KeyPress, AddressOf Salir
            ' Entry controls get size fu and CONCOLOR1. Labels and group boxes use fu2 and
            ' CONCOLOR2, check boxes fu and CONCOLOR4, and buttons fu3 and CONCOLOR3. Each colour
            ' is built from the red, green and blue parts that sentFuncion extracts from one
            ' CONCOLOR value.
            If Ctrl.GetType.Name = "TextBox" Or Ctrl.GetType.Name = "RadioButton" Or Ctrl.GetType.Name = "TxtConta" Or Ctrl.GetType.Name = "ComboBox" Or Ctrl.GetType.Name = "TxtMoneda" Or Ctrl.GetType.Name = "DataGrid" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", fu, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR1), sent.ColorGreen(CONCOLOR1), sent.ColorBlue(CONCOLOR1))
            End If
            If Ctrl.GetType.Name = "Label" Or Ctrl.GetType.Name = "GroupBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", fu2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR2), sent.ColorGreen(CONCOLOR2), sent.ColorBlue(CONCOLOR2))
            End If
            If Ctrl.GetType.Name = "CheckBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", fu, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR4), sent.ColorGreen(CONCOLOR4), sent.ColorBlue(CONCOLOR4))
            End If
            If Ctrl.GetType.Name = "Button" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", fu3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = Color.FromArgb(sent.ColorRed(CONCOLOR3), sent.ColorGreen(CONCOLOR3), sent.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Repaints the gradient with the new colours and records their names so they can be saved when
    ''' the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a plain background. LinearGradientBrush throws when the rectangle has zero width
    ''' or height, as happens when the window is minimised. The empty Catch then skips painting, and
    ''' Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Attached to every direct child by AsignarEventos. Character code 27 is Escape; closing the
    ''' form also runs the closing handler, which saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region
#Region " Propiedades y Metodos Heredados "

    ''' <summary>
    ''' Browsing state: new, delete, search and navigation are available, and cancel is off.
    ''' DeshabilitarBotones is the reverse, used while a new record is entered, until Cancelar or a
    ''' successful save restores this state.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    ''' <summary>
    ''' Empties every entry field and the grid. Clearing the grid's table styles leaves DGStyle to
    ''' rebuild them on the next CargarGrilla. Setting CheckBox1 to False fires CheckedChanged when
    ''' the box was ticked, and that sends enoferta 0 to MODIFICAR_PRODUCTO.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda24.Text = ""
        TxtMoneda22.Text = ""
        TxtMoneda19.Text = ""
        TextBox6.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""

        Label30.Text = ""


        dtCarga.Rows.Clear()
        dGdetalle.DataSource = Nothing
        dGdetalle.TableStyles.Clear()
        CheckBox1.Checked = False

        CheckBox1.Checked = False
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips, rebuilds dtCarga and hides the currency and auxiliary fields.
    ''' Because it calls MakeTableCarga, it must run before any CargarGrilla that relies on
    ''' dtCarga's columns.
    ''' </summary>
    Public Sub texto()
        MakeTableCarga()
        Label1.Text = "Código"
        Label4.Text = "Descripcion"
        Label2.Text = ""
        Label3.Text = "Sucursal"
        Label18.Text = "Descripcion Concepto"
        Label5.Text = "Forma de Cobro"
        Label7.Text = "Orden "
        CheckBox1.Text = "En Oferta"
        CheckBox2.Text = "Asignar las mismas cuentas a los otros productos de la misma referencia"
        Label17.Text = "Cuenta Contable"
        cmdNuevo.Text = "&Nuevo"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(Me.cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(Me.cmdbuscar, "Busca registros")
        Label10.Text = ""
        Label3.Visible = True
        Label10.Visible = True
        TextBox2.Visible = True
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda19.Visible = False
        TextBox6.Visible = False
        TextBox10.Visible = False
        TextBox12.Visible = False

    End Sub
    ''' <summary>
    ''' Shows the text in the WinPopup1 notice, which appears and fades on its own. The string "0"
    ''' counts as no message, so nothing is shown.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Order matters here. Fonts and Escape handling come first. Limpiar and texto then give an
    ''' empty form and a built dtCarga, and the saved window settings are applied. Only after that
    ''' does VerificarDatos run the first data load, which shows the first account.
    ''' </summary>
    Private Sub CuentasSucursales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Loads ds with the company's account list only when CargarDatos is True, then shows the
    ''' current row. The navigation methods call it first so they always have data, but it does not
    ''' reload on every move.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            ' ds is replaced by a new DataSet, so the BindingContext creates a new manager for it
            ' and the position starts again at the first row.
            ds.Clear()
            ds = Me.SentCuentasCaja.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the window state ("1" for maximised, "0" otherwise) and the two colour names into the
    ''' same add nodes that Configuraciones reads, then saves the file. The file and its
    ''' configuration/Usuario element must exist, and the file must be writable, or closing throws.
    ''' </summary>
    Private Sub CuentasSucursales_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ar As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Sr As String = Ar.Location
        Sr = System.IO.Path.GetDirectoryName(Sr)
        Dim AppArchivoBd As New IO.FileInfo(Sr & "\ElriVo.xml")
        Dim XMLDoc As New System.Xml.XmlDocument()
        XMLDoc.Load(AppArchivoBd.FullName)
        Dim nodoRef As System.Xml.XmlNode
        For Each nodoRef In XMLDoc("configuration")("Usuario")
            If nodoRef.Name = "add" Then
                If nodoRef.Attributes.GetNamedItem("key").Value = "CuentasCaja" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoRef.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoRef.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodoRef.Attributes.GetNamedItem("key").Value = "CuentasCajaColor1" Then
                    nodoRef.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodoRef.Attributes.GetNamedItem("key").Value = "CuentasCajaColor2" Then
                    nodoRef.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        XMLDoc.Save(AppArchivoBd.FullName)
    End Sub

    Private Sub CuentasSucursales_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Repainting on resize keeps the diagonal gradient stretched over the whole new client
        ' area.
        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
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

    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        BuscarCuentaCaja()
    End Sub

    ''' <summary>
    ''' Puts the form into entry mode: the buttons switch to the entry state, the fields empty,
    ''' dtCarga is rebuilt and the cursor goes to the account number. Any exception shows a generic
    ''' popup instead of propagating.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            texto()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns to browsing by forcing a reload of ds. The fields come back showing the first
    ''' account, not the one that was on screen.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every line of the branch in TextBox2 under the account number in
    ''' TextBox1. The branch check runs only after the question, so answering Yes with no branch
    ''' just shows a popup. On success ds is reloaded, so the form goes back to the first account,
    ''' and the grid is refreshed for whatever that reload put in TextBox1.
    ''' </summary>
    Public Sub Eliminar()
        If TextBox1.Text.Trim.Length <> 0 Then
            If MsgBox("Esta seguro de Eliminar todas las cuentas de la Sucursal." & vbCrLf & TextBox2.Text & " - " & Label10.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Cuenta Caja") = MsgBoxResult.Yes Then
                If TextBox2.Text = "" Then
                    Mensaje("No ha elegido una sucursal a eliminar")
                    Exit Sub
                End If
                ' The branch key comes from TextBox2.Tag, set by a lookup or a binding, not from
                ' the branch number the user typed.
                If Me.SentCuentasCaja.EliminarTodo(TextBox1.Text, Val(TextBox2.Tag), Principal.EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                    CargarGrilla(TextBox1.Text.Trim, Val(TextBox2.Tag))
                Else
                    Mensaje("Ha ocurrido un problema al eliminar")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The navigation methods move the position on ds's table and then call AsignarDataBinds. A
    ''' rebind is needed because the fields are left unbound after each copy, so they only change
    ''' when AsignarDataBinds reads the new current row.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        ' The currency manager clamps the position to the valid range. Stepping back from the
        ' first row, or forward from the last, therefore shows the same account again.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the index of the last row; with 5 accounts the position becomes 4.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    ''' <summary>
    ''' Removes the bindings from every bound field. This lets a new Binding on the same property be
    ''' added without clashing with an old one. Run after binding, it leaves the copied values in
    ''' place with no link back to the data.
    ''' </summary>
    Private Sub LimpiarDatabins()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label6.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Takes the account number and branch key from ds's current row and uses them to fetch that
    ''' account's rows into DsMover. The first DsMover row is then copied into the fields. Each
    ''' Binding pushes its value into the control when added, and the final LimpiarDatabins detaches
    ''' them all, so edits on screen never write back to either DataSet. The grid is then refilled
    ''' for the same account and branch.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        LimpiarDatabins()
        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCUENTA"))
        TextBox2.DataBindings.Add(New Binding("Tag", ds, "Table.CODSUCURSAL"))
        DsMover.Dispose()
        DsMover.Clear()
        ' TextBox1.Text and TextBox2.Tag already hold ds's values at this point, because their
        ' bindings were added just above and are not yet cleared.
        DsMover = Me.SentCuentasCaja.DsRecorrerDescripcion(TextBox1.Text.Trim, Principal.EmpCodigo, TextBox2.Tag)
        ' TextBox1's second binding sets its Tag to CODCUENTA, the key that
        ' ExisteDetalleCUENTACAJA and the delete lookups receive later.
        TextBox1.DataBindings.Add(New Binding("TAG", DsMover, "Table.CODCUENTA"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        Label10.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCONCEPTO"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMFORCOBRO"))
        Label6.DataBindings.Add(New Binding("TEXT", DsMover, "TABLE.DESFORCOBRO"))
        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.ORDEN"))
        TextBox8.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))
        LimpiarDatabins()
        CargarGrilla(TextBox1.Text.Trim, Val(TextBox2.Tag))
    End Sub
    ''' <summary>
    ''' Same copy-then-unbind step as AsignarDataBinds, but the account number and branch come from
    ''' a search result instead of ds. The navigation position is therefore left where it was.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal Numcuenta As String, ByVal CodSucursal As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        LimpiarDatabins()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = Me.SentCuentasCaja.DsRecorrerDescripcion(Numcuenta.Trim, Principal.EmpCodigo, Val(CodSucursal))
        TextBox1.DataBindings.Add(New Binding("TAG", DsMover, "Table.CODCUENTA"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        Label10.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCONCEPTO"))
        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMFORCOBRO"))
        Label6.DataBindings.Add(New Binding("TEXT", DsMover, "TABLE.DESFORCOBRO"))
        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.ORDEN"))
        TextBox8.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMPLANCUENTA"))
        LimpiarDatabins()
        CargarGrilla(Numcuenta, Val(CodSucursal))
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena set KeyAscii to 0 and are swallowed through
        ' Handled. Keys.Enter is 13, the same code KeyPress reports for the Enter character, so
        ' Enter moves on to the concept field.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A non-empty number is looked up in CUENTACAJA. A key of 0 marks a new account and sends the
    ''' user to the concept. Otherwise the stored concept is shown and the grid lines are loaded.
    ''' Emptying the field clears the whole form.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length > 0 Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCUENTA", "CUENTACAJA", "NUMCUENTA", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código Nuevo")
                TextBox3.Focus()
            Else
                TextBox3.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCONCEPTO)", "CUENTACAJA", "NUMCUENTA", TextBox1.Text, EmpCodigo)
                CargarGrilla(TextBox1.Text.Trim, TextBox2.Tag)
            End If
        Else
            Limpiar()
        End If
    End Sub
    ''' <summary>
    ''' Builds a new, empty dtCarga. Its table name must stay "dtCarga" because DGStyle maps its
    ''' grid style by that name. Its column names must match the ones CargarGrilla fills and DGStyle
    ''' shows. Only LIN is numeric; every other value is kept as a string.
    ''' </summary>
    Private Sub MakeTableCarga()
        dtCarga = New DataTable("dtCarga")
        dtCarga.Clear()
        Dim cl_Lin As New DataColumn("LIN", GetType(System.Int64))
        Dim cl_NumFOrCobro As New DataColumn("NUMFORCOBRO", GetType(System.String))
        Dim cl_DesFOrCobro As New DataColumn("DESFORCOBRO", GetType(System.String))
        Dim cl_CodSucursal As New DataColumn("CODSUCURSAL", GetType(System.String))
        Dim cl_NumSucursal As New DataColumn("NUMSUCURSAL", GetType(System.String))
        Dim cl_DesSucursal As New DataColumn("DESSUCURSAL", GetType(System.String))
        Dim cl_CodCuenta As New DataColumn("CODCUENTA", GetType(System.String))
        Dim cl_NumCuenta As New DataColumn("NUMCUENTA", GetType(System.String))
        Dim cl_Orden As New DataColumn("ORDEN", GetType(System.String))
        Dim cl_DesConcepto As New DataColumn("DESCONCEPTO", GetType(System.String))
        Dim cl_NumPlanCuenta As New DataColumn("NUMPLANCUENTA", GetType(System.String))
        Dim cl_DesCuenta As New DataColumn("DESCUENTA", GetType(System.String))

        dtCarga.Columns.Add(cl_Lin)
        dtCarga.Columns.Add(cl_NumFOrCobro)
        dtCarga.Columns.Add(cl_DesFOrCobro)
        dtCarga.Columns.Add(cl_CodSucursal)
        dtCarga.Columns.Add(cl_NumSucursal)
        dtCarga.Columns.Add(cl_DesSucursal)
        dtCarga.Columns.Add(cl_CodCuenta)
        dtCarga.Columns.Add(cl_NumCuenta)
        dtCarga.Columns.Add(cl_Orden)
        dtCarga.Columns.Add(cl_DesConcepto)
        dtCarga.Columns.Add(cl_NumPlanCuenta)
        dtCarga.Columns.Add(cl_DesCuenta)

    End Sub
    Private Sub CargarGrilla(ByVal CodCuenta As String, ByVal CodSucursal As String)
        If dGdetalle.Visible = True And TextBox1.Text <> "" Then
            Dim dt As New DataTable
            dt.Rows.Clear()
            dtCarga.Rows.Clear()
            dt = Me.SentCuentasCaja.CargarCuenta(CodCuenta, CDbl(0), Principal.EmpCodigo, CodSucursal)
            Dim k As Integer = 0
            For i = 0 To dt.Rows.Count - 1

                ' k is the new row's one-based number. The row is added first and then filled
                ' through index k - 1.
                k = dtCarga.Rows.Count + 1
                newRow1 = dtCarga.NewRow()
                newRow1("LIN") = k
                dtCarga.Rows.Add(newRow1)

                dtCarga.Rows(k - 1).Item("NUMFORCOBRO") = dt.Rows(i).Item("NUMFORCOBRO")
                dtCarga.Rows(k - 1).Item("DESFORCOBRO") = dt.Rows(i).Item("DESFORCOBRO")
                ' DataRow items are found by column name without regard to case, so "CodSucursal"
                ' reaches the CODSUCURSAL column.
                dtCarga.Rows(k - 1).Item("CodSucursal") = dt.Rows(i).Item("CodSucursal")
                dtCarga.Rows(k - 1).Item("NUMSUCURSAL") = dt.Rows(i).Item("NUMSUCURSAL")
                dtCarga.Rows(k - 1).Item("DESSUCURSAL") = dt.Rows(i).Item("DESSUCURSAL")
                dtCarga.Rows(k - 1).Item("CodCuenta") = dt.Rows(i).Item("CodCuenta")
                dtCarga.Rows(k - 1).Item("NUMCUENTA") = dt.Rows(i).Item("NUMCUENTA")
                dtCarga.Rows(k - 1).Item("ORDEN") = dt.Rows(i).Item("ORDEN")

                dtCarga.Rows(k - 1).Item("DESCONCEPTO") = dt.Rows(i).Item("DESCONCEPTO")
                dtCarga.Rows(k - 1).Item("NUMPLANCUENTA") = dt.Rows(i).Item("NUMPLANCUENTA")
                dtCarga.Rows(k - 1).Item("DESCUENTA") = dt.Rows(i).Item("DESCUENTA")


            Next
            ' The style is rebuilt before each assignment of the data source, because Limpiar and
            ' the empty case below remove it.
            DGStyle()
            If dtCarga.Rows.Count <> 0 Then
                dGdetalle.DataSource = dtCarga
                Dim RowCurrent2 As Integer = dtCarga.Rows.Count - 1
                Dim CurCell2 As New DataGridCell(RowCurrent2, 0)
                dGdetalle.CurrentCell = CurCell2
            Else
                ' With no lines, both the styles and the source are removed, leaving an empty
                ' grid.
                dGdetalle.TableStyles.Clear()
                dGdetalle.DataSource = Nothing
            End If
        End If
        ' Focus moves to the branch field on every call, including when the grid was not refilled.
        TextBox2.Focus()
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, Now)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub
    ''' <summary>
    ''' Reads Cotizacion1Venta from the first row of the quote set for the currency in TextBox10.Tag
    ''' at the current time. The binding copies the value into TxtMoneda15 and is removed at once,
    ''' then TextoSQL receives that text.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Now)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' Toggles the detail grid. Hiding it shows the branch and ledger fields and their labels
    ''' again. Showing it reloads the lines for the current account and branch, which is needed
    ''' because CargarGrilla does nothing while the grid is hidden.
    ''' </summary>
    Public Sub Grilla()
        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
            TextBox2.Visible = True
            TextBox8.Visible = True
            Label3.Visible = True
            Label17.Visible = True
            Label18.Visible = True
            Label10.Visible = True
            Label30.Visible = True
        Else
            dGdetalle.Visible = True
            CargarGrilla(TextBox1.Text, TextBox2.Tag)
        End If
    End Sub
    ''' <summary>
    ''' Builds a read-only, unsortable style for dtCarga. It shows branch, ledger account, concept,
    ''' account description and payment form, each number followed by its description in a column
    ''' with a blank header. The mapping names must match dtCarga's columns.
    ''' </summary>
    Private Sub DGStyle()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtCarga"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False
        ts1.ReadOnly = True

        Dim TextCol As New DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumSucursal"
        TextCol.HeaderText = "Sucursal"
        TextCol.Width = 60
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Dessucursal"
        TextCol.HeaderText = ""
        TextCol.Width = 180
        ts1.GridColumnStyles.Add(TextCol)
        ts1.SelectionBackColor = Color.PaleGreen

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumPlanCuenta"
        TextCol.HeaderText = "Cuenta"
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesConcepto"
        TextCol.HeaderText = "Concepto Cuenta"
        TextCol.Width = 200
        ts1.GridColumnStyles.Add(TextCol)
        ts1.SelectionBackColor = Color.PaleGreen


        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesCuenta"
        TextCol.HeaderText = "Descripcion Cuenta"
        TextCol.Width = 160
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumForCobro"
        TextCol.HeaderText = "Forma de Cobro"
        TextCol.Width = 100
        ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesForCobro"
        TextCol.HeaderText = ""
        TextCol.Width = 120
        ts1.GridColumnStyles.Add(TextCol)

        ' SelectionBackColor is assigned three times in this method; only this last value,
        ' SteelBlue, is kept.
        ts1.SelectionBackColor = Color.SteelBlue
        dGdetalle.ReadOnly = True
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(ts1)

    End Sub
    ''' <summary>
    ''' Selects the clicked row and copies it into the edit fields, so that EliminarCuenta or
    ''' GrabarCuenta acts on that line. A click outside the rows gives a hit-test row of -1. The
    ''' exception that follows is caught and ignored, leaving the fields unchanged.
    ''' </summary>
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Try
            Dim Grid As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = Grid.HitTest(e.X, e.Y)
            dGdetalle.Select(ht.Row)
            CargarLinea(ht.Row)
            cmdSiguiente.Enabled = True
        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Copies line q of dtCarga into the branch, ledger, description and payment fields. The branch
    ''' and payment-form keys are then looked up again from their numbers, because the save and
    ''' delete calls read those keys from the Tags. Concept, order and account number keep their
    ''' current values.
    ''' </summary>
    Private Sub CargarLinea(ByVal q As Integer)
        TextBox2.Text = dtCarga.Rows(q).Item("NUMSUCURSAL")
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
        Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)

        TextBox8.Text = dtCarga.Rows(q).Item("NumPlanCuenta")
        TextBox4.Text = dtCarga.Rows(q).Item("DESCUENTA")

        TextBox5.Text = dtCarga.Rows(q).Item("NUMFORCOBRO")
        TextBox5.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TextBox5.Text, EmpCodigo)
        Label6.Text = dtCarga.Rows(q).Item("DESFORCOBRO")
    End Sub
    ''' <summary>
    ''' Enter moves on to the ledger account. An asterisk (code 42), if StringCadena lets it
    ''' through, opens the branch search. When a branch is chosen, its key, number and description
    ''' are filled in. The asterisk itself never reaches the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox8.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label10.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The Up and Down arrows follow the same field order as Enter: account, concept, order,
    ''' branch, ledger account, account description, payment form, then back to the branch.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Prepares for entering another line under the same account. The branch field is shown and its
    ''' description cleared, but the branch number, ledger and payment fields keep their values.
    ''' </summary>
    Public Sub NuevoPrecio()
        Label3.Visible = True
        Label10.Text = ""
        Label10.Visible = True
        TextBox2.Visible = True
        Label10.Text = ""
        Label30.Text = ""
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Saves one line. The checks run in a fixed order, and the first failing one gets a popup and
    ''' the focus. The payment form also needs a non-zero key, so a number whose lookup failed is
    ''' rejected. If ExisteDetalleCUENTACAJA reports the line already present, the method returns
    ''' without a message.
    ''' </summary>
    Public Sub GrabarCuenta()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un Nro de Cuenta")
            TextBox1.Focus()
        ElseIf TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese un Nro de Orden")
            TextBox7.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una Sucursal valida")
            TextBox2.Focus()
        ElseIf TextBox8.Text.Trim = "" Then
            Mensaje("No se ha cargado una Cuenta Contable")
            TextBox8.Focus()
        ElseIf TextBox5.Text.Trim = "" OrElse Val(TextBox5.Tag) = 0 Then
            Mensaje("Ingrese una Forma de Cobro")
            TextBox5.Focus()
        Else
            If SentCuentasCaja.ExisteDetalleCUENTACAJA(TextBox1.Tag, TextBox1.Text, TextBox2.Tag, TextBox5.Tag, Principal.EmpCodigo) Then
                Exit Sub
            End If
            If SentCuentasCaja.Insertar(Principal.EmpCodigo, TextBox1.Text, TextBox2.Tag, TextBox8.Text, TextBox7.Text, TextBox5.Tag, Principal.UsuCodigo, CheckBox2.Tag, TextBox3.Text, TextBox4.Text, enoferta) Then
                Mensaje("Se ha guardado correctamente")
                ' After a successful insert, the account key is looked up again, so TextBox1.Tag
                ' holds the stored CODCUENTA for later deletes. The grid is refreshed and browsing
                ' is re-enabled.
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODCUENTA", "CUENTACAJA", "NUMCUENTA", TextBox1.Text, EmpCodigo)
                CargarGrilla(TextBox1.Text.Trim, Val(TextBox2.Tag))
                HabilitarBotones()
            Else
                Mensaje("Ha ocurrido un error al tratar de guardar")
            End If
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, deletes the single line identified by account number, branch key and
    ''' payment-form key. Before the delete, TextBox1.Tag is replaced with the CODCUENTA found for
    ''' that exact combination. On success NuevoPrecio readies the form for another line.
    ''' </summary>
    Public Sub EliminarCuenta()
        If MsgBox("Desea Eliminar este cuenta de la Sucursal." & vbCrLf & TextBox2.Text & " - " & Label10.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Cuenta Caja") = MsgBoxResult.Yes Then
            If TextBox2.Text = "" Then
                Mensaje("No ha elegido una sucursal a eliminar")
                Exit Sub
            End If
            ' The match-column argument carries the account and branch conditions and ends in
            ' "CODFORCOBRO ", with the payment-form key passed as the value. For example, account
            ' "12", branch key 3 and payment key 5 give NUMCUENTA = 12 AND CODSUCURSAL = 3 AND
            ' CODFORCOBRO with value 5. Val keeps only the leading number of each entry.
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCUENTA", "CUENTACAJA", "NUMCUENTA = " & Val(TextBox1.Text.Trim) & " AND CODSUCURSAL = " & Val(TextBox2.Tag) & " AND CODFORCOBRO ", Val(TextBox5.Tag), EmpCodigo)
            If SentCuentasCaja.EliminarCUENTASUCURSAL(TextBox2.Tag, Val(TextBox1.Tag), EmpCodigo, TextBox1.Text, Val(TextBox5.Tag)) = True Then
                Mensaje("La Cuenta seleccionada se ha eliminado")
                CargarGrilla(TextBox1.Text.Trim, Val(TextBox2.Tag))
                NuevoPrecio()
            Else
                Mensaje("Ha ocurrido un problema al eliminar")
            End If
        End If
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoPrecio()
    End Sub
    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarCuenta()
    End Sub
    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarCuenta()
    End Sub
    ''' <summary>
    ''' An unknown branch number leaves a key of 0, shows a popup and returns the focus here. An
    ''' empty field is skipped and keeps the previous key.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            If TextBox2.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox2.Focus()
            Else
                Label10.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub BuscarCuentaCaja()

        ' The search joins cash accounts to branches and asks for CJ.CODSUCURSAL as the key
        ' column. Campo_clave_tablas therefore holds the branch code, and it is passed on as the
        ' branch to AsignarDataBindsBuscar. That call then rebinds TextBox1.Tag to the account's
        ' CODCUENTA.
        MdBuscador.Buscar_Tabla_Ultimo("CUENTACAJA CJ INNER JOIN SUCURSAL S ON CJ.CODSUCURSAL = S.CODSUCURSAL ", "MAX(S.DESSUCURSAL)", " CJ.CODSUCURSAL", "CJ.NUMCUENTA", "Cuenta Caja", "CJ.CODEMPRESA = ", "CJ.CODSUCURSAL, CJ.NUMCUENTA", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            TextBox1.Text = MdBuscador.Campo_numero_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_numero_tablas, MdBuscador.Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Ticking the box sets enoferta to 1 and prompts for an offer price. Unticking it sets 0 and
    ''' at once calls MODIFICAR_PRODUCTO with the key in TextBox1.Tag, reporting a popup if that
    ''' fails.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            enoferta = 1
            Mensaje("Ingrese el precio de oferta para el producto")
        Else
            enoferta = 0
            If Me.SentCuentasCaja.MODIFICAR_PRODUCTO(TextBox1.Tag, enoferta) = False Then
                Mensaje("Producto no modificado")
            End If
        End If
    End Sub
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox7.Focus()
            End If


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other fields, the account description accepts any character. Enter moves on to
    ''' the payment form.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter runs the payment-form validation first, so TextBox5.Tag is current, and then saves the
    ''' line; Enter in this last field is how a line is stored from the keyboard. An asterisk opens
    ''' the payment-form search.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox5_Validated(Nothing, Nothing)
                GrabarCuenta()
            End If
            If KeyAscii = 42 Then

                MdBuscador.Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Tipo Forma Cobro", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = MdBuscador.Campo_clave_tablas
                    TextBox5.Text = MdBuscador.Campo_numero_tablas
                    Label6.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An unknown payment-form number leaves a key of 0, shows a popup and returns the focus here.
    ''' GrabarCuenta then refuses to save until a valid form is entered.
    ''' </summary>
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim <> "" Then
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TextBox5.Text, EmpCodigo)
            If TextBox5.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox5.Focus()
            Else
                Label6.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TextBox5.Text, EmpCodigo)
            End If
        End If
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from the order to the branch; characters not in StringCadena are swallowed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox2.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves from the ledger account to the account description; characters not in
    ''' StringCadena are swallowed.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TextBox4.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
