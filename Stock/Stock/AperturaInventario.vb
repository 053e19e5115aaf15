' Manages the opening and closing of inventory periods for each branch: creating an opening,
' setting its closing date, deleting it, browsing and searching, and printing transfers tied to
' it. Navigation moves a position over dtCodigo, which holds one row per opening code.
' AsignarDataBinds then loads that code's detail into dtDescripcion, copies the values into the
' controls through temporary bindings, and clears the bindings again. The caption of cmdGrabar
' decides whether Grabar inserts or modifies. Before a new opening is inserted, pending transfers
' into the branch are confirmed and printed. Window state and gradient colours are read from and
' written back to an XML file next to the executable.
Imports System.Math
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class AperturaInventario
    Inherits System.Windows.Forms.Form

    Dim SentAperturaInventario As New SentAperturaInventario.AperturaInventario
    Dim SentTransferencias As New SentTransferencias.Transferencias
    ''' <summary>
    ''' Set to True when dtCodigo must be reloaded, which happens after a save, cancel or delete.
    ''' VerificarDatos reloads the table on the next navigation and then clears the flag. It starts
    ''' as True so the first VerificarDatos call in _Load loads the list.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo holds the list of opening codes, and its binding position is the current record.
    ''' dtDescripcion holds the single detail row for the code being shown. Both are created in
    ''' Texto and must exist before any Rows.Clear call on them.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable
    Dim tipo As Integer
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The colour names are kept so that _Closing can write them back to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints the whole form so OnPaintBackground redraws the gradient with the new colours
        ' at once.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient from the top-left colour to the bottom-right
    ''' colour instead of a plain background. LinearGradientBrush throws on a zero-sized rectangle,
    ''' for example when the form is minimized, and the empty Catch swallows that so painting does
    ''' not fail.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Drawing.Brush
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Runs in Finally so the GDI brush is released even when the fill throws.
            If Not gradientBrush Is Nothing Then gradientBrush.Dispose()
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is stretched to the client size, so every resize forces a full repaint.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' This reads ElriVo.xml next to the executable. Entries under configuration/Usuario keyed by
    ''' the form name hold the window state ("1" means maximized), and entries keyed by the form
    ''' name plus Color1 or Color2 hold the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAssembly As System.Reflection.Assembly
        Dim filePath As String
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        filePath = myAssembly.Location
        Dim directorio As String = filePath
        directorio = IO.Path.GetDirectoryName(filePath)
        ' The settings file is resolved from the directory of the executing assembly, not from the
        ' current working directory.
        Dim MiInfo As New IO.FileInfo(directorio & "\ElriVo.xml")
        Dim miDoc As New System.Xml.XmlDocument()
        miDoc.Load(MiInfo.FullName)
        Dim miNode As Xml.XmlNode
        ' Each "add" node is tested against all three keys independently, so the window state and
        ' both colours can be set in one pass. If the file is missing, Load throws, and nothing
        ' here catches it, so the exception surfaces from the form's Load.
        For Each miNode In miDoc("configuration")("Usuario")
            If miNode.Name = "add" Then
                If miNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If miNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If miNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName returns a colour with all components zero when the stored
                    ' name is not a known colour name.
                    TopLeftColor.Color = System.Drawing.Color.FromName(miNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If miNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(miNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only entries that already exist in ElriVo.xml are updated, and missing keys are never
    ''' added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As System.Reflection.Assembly
        Dim filePath As String
        myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        filePath = myAssembly.Location
        Dim directorio As String = filePath
        directorio = IO.Path.GetDirectoryName(filePath)
        Dim MiInfo As New IO.FileInfo(directorio & "\ElriVo.xml")
        Dim miDoc As New System.Xml.XmlDocument()
        miDoc.Load(MiInfo.FullName)
        Dim miNode As Xml.XmlNode
        ' Walks the same nodes as Configuraciones, overwriting only the values of the three
        ' matching keys.
        For Each miNode In miDoc("configuration")("Usuario")
            If miNode.Name = "add" Then
                If miNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized, including Minimized, is written as "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        miNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        miNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If miNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    miNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If miNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    miNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saves the whole document back to the same path, including any entries this form did not
        ' touch.
        miDoc.Save(MiInfo.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Hooked to the form's KeyPress in Texto. Character 27 is Escape, which closes the form
        ' and so triggers _Closing.
        Select Case CShort(Asc(e.KeyChar))
            Case 27 : Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Browse mode: every action is available except saving and cancelling.
    ''' </summary>
    Private Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdImprimir.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode, the inverse of browse mode: only Grabar and Cancelar are enabled. Navigation
    ''' cannot move the position while a record is being entered or modified.
    ''' </summary>
    Private Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdImprimir.Enabled = False
    End Sub
    ''' <summary>
    ''' Reloads the opening codes for company EmpCodigo only when CargarDatos asks for it, then
    ''' rebinds so the row at the current position is shown. Every navigation method calls this
    ''' first, so a pending reload happens before the position moves.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentAperturaInventario.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    Private Sub Limpiar()
        ' A Tag of 0 on TextBox1 means no branch has been chosen. Label6.Tag, the current opening
        ' code, is not reset here.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label3.Text = ""
        Label6.Text = ""
    End Sub
    Private Sub Texto()
        ' The two tables are created here, so Texto must run before VerificarDatos in _Load.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Sucursal*"
        Label2.Text = "Fecha Apertura"
        Label4.Text = "Fecha Cierre"
        Label5.Text = "Número de Apertura"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Label6.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold)
        Label6.ForeColor = Color.Red

        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")
        Tool1.SetToolTip(cmdImprimir, "Imprimir Transferencias Confirmadas en esta Apertura")
        ' Texto runs once from _Load, so the Escape handler is attached a single time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here. Texto creates the tables that VerificarDatos clears, Configuraciones
        ' applies the saved window state and colours before the first record is shown, and
        ' HabilitarBotones puts the form in browse mode.
        Limpiar()
        AsignarEventos(Me)
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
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
        Buscar()
    End Sub
    Private Sub Nuevo()
        ' cmdGrabar keeps the caption "&Grabar", which Grabar reads as insert mode. The closing
        ' date is locked because an opening records only the branch and the opening date.
        DeshabilitarBotones()
        Limpiar()
        Fecha2.ReadOnly = True
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Only the closing date stays editable. The "&amp;Grabar Mod." caption routes Grabar into the
    ''' modify branch, and Grabar or Cancelar sets it back afterwards.
    ''' </summary>
    Private Sub Modificar()
        TextBox1.ReadOnly = True
        Fecha1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        Fecha2.Focus()
    End Sub
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal")
            TextBox1.Focus()
            Exit Sub
        End If
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha de Apertura")
            Fecha1.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            'Verificar si existe alguna transferencia pendiente antes de hacer la apertura
            If VerificarTransferencias(TextBox1.Tag) > 0 Then
                Dim lista As String
                Dim mensajebox As New frmMensajeSiNo
                mensajebox.Label35.Text = "Hay Transferencias pendientes a ser confirmadas en esta sucursal." + Chr(13) + Chr(10) +
                                Chr(13) + Chr(10) +
                                "¿Desea Confirmar TODAS las transferencias pendientes?"
                mensajebox.Label35.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                mensajebox.ShowDialog()
                ' The dialog returns its answer as the text "SI" in TextBox19. Any other answer
                ' stops the save before the opening is inserted.
                If mensajebox.TextBox19.Text = "SI" Then
                    Dim cont As Long = 0
                    Dim dt_transferencia, dt_detalles As New DataTable
                    Dim cod As String
                    Dim codigo As Long
                    Dim codigo_confirmacion As Long = 0
                    ' Loads every unconfirmed transfer into this branch so each one can be
                    ' confirmed in turn.
                    dt_transferencia = funcion._dt("SELECT * FROM TRANFERENCIA WHERE ACEPTADO = 0 AND SUCURSALDESTINO = " & Val(TextBox1.Tag))
                    For cont = 0 To dt_transferencia.Rows.Count - 1
                        codigo_confirmacion = 0
                        cod = dt_transferencia.Rows(cont).Item("CODTRANSFERENCIA")
                        dt_detalles = SentTransferencias.DsRecorrerDetalle(cod, TextBox1.Tag)
                        'verificar que el registro a confirmar no pertenezca a una apertura anterior por algun error en el sistema
                        If funcion.ExecuteScalar("SELECT ISNULL(MAX(FECHAINICIO),0) FROM APERTURACIERREINVENTARIO WHERE CODSUCURSAL = " & Val(TextBox1.Tag)) > dt_transferencia.Rows(cont).Item("FECHATRANSFERENCIA") Then
                            funcion.ExecuteScalar("UPDATE TRANFERENCIA SET ACEPTADO = 1, FECHACONFIRMACION = GETDATE(), SISTEMA = 1 WHERE CODTRANSFERENCIA = " & Val(cod))
                        Else
                            codigo_confirmacion = SentTransferencias.Insertar_Confirmacion_Obligado(cod, dt_detalles, TextBox1.Tag, dt_transferencia.Rows(cont).Item("FecGra"))
                            If codigo_confirmacion > 0 Then
                                ' Collects the code of each new confirmation. For example, codes
                                ' 15 and 16 build "15,16,", and the trailing comma is removed
                                ' below, giving "15,16".
                                lista = lista & codigo_confirmacion & ","
                            End If
                        End If
                        ' Counts every processed transfer, whether flagged or confirmed, so the
                        ' message reports the total handled.
                        codigo = codigo + 1
                    Next
                    Mensaje("Se han aceptado " & codigo & " Transferencias no Confirmadas")
                    If lista <> "" Then
                        lista = lista.Remove((lista.Length - 1), 1)
                        ' Prints only the confirmations created in this pass, because flagged-only
                        ' transfers add nothing to the list.
                        Imprimir_Transferencia(lista)
                    End If
                Else
                    Mensaje("El registro no se ha guardado")
                    Exit Sub
                End If
            End If
            ' The transfer updates above are already written by the time this insert runs. If the
            ' insert fails, the form stays in edit mode.
            If SentAperturaInventario.Insertar(TextBox1.Tag, Fecha1.FechaCadena, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If
        Else
            If Fecha2.FechaCadena = "" Then
                Mensaje("Ingrese una Fecha de Cierre")
                Fecha2.Focus()
                Exit Sub
            End If
            ' Label6.Tag supplies the opening code and Label6.Text its number. Both were set when
            ' the record was displayed.
            If SentAperturaInventario.Modificar(Val(Label6.Tag), Label6.Text, Fecha2.FechaCadena, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' Back to browse mode after a successful save. CargarDatos is set so the next navigation
        ' reloads the codes.
        TextBox1.ReadOnly = False
        Fecha1.ReadOnly = False
        Fecha2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify, only the caption is restored and the edited record stays on screen.
        ' After an insert, the list is reloaded and moved to its last row, then rebound to show
        ' that record.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub
    ''' <summary>
    ''' Applies the same reset as a successful save, but writes nothing. In insert mode it also
    ''' clears the fields and reloads the list.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        Fecha1.ReadOnly = False
        Fecha2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Private Sub Eliminar()
        ' A zero Tag means no opening is loaded, so nothing is deleted and no prompt appears.
        If Val(Label6.Tag) <> 0 Then
            Dim msj As New frmMensaje
            msj.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            msj.ShowDialog()
            If msj.DialogResult = Windows.Forms.DialogResult.Yes Then
                If funcion.ExecuteScalar("SELECT COUNT(CODINVENTARIO) FROM INVENTARIO WHERE CODINVENTARIOAPERTURA = " & Val(Label6.Tag)) = 0 Then 'Agregado, se pregunta si la apertura no está inventarios afectados para no permitir borrarla
                    ' The opening number in Label6.Text is passed twice, alongside the code from
                    ' Label6.Tag.
                    If SentAperturaInventario.Eliminar(Val(Label6.Tag), Label6.Text, Label6.Text, UsuCodigo, EmpCodigo) = True Then
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Mensaje("Registro Eliminado")
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If
                Else
                    Mensaje("Registro no fue Eliminado porque tiene Inventarios Afectados")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    Private Sub Primero()
        VerificarDatos()
        ' A CurrencyManager clamps Position to the valid range. Because of this, Anterior on the
        ' first row and Siguiente on the last row leave the record unchanged.
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Private Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub
    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    Private Sub Buscar()
        ' Searches openings of the current company, showing each branch as number and description
        ' along with its start date. The chosen key comes back in Campo_clave_tablas.
        Call Buscar_Tabla("APERTURACIERREINVENTARIO A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", "RTRIM(S.NUMSUCURSAL) + ' - ' + RTRIM(S.DESSUCURSAL)", "CODINVENTARIOAPERTURA", "NUMINVENTARIOAPERTURA", "Buscar Apertura de Inventario", "CODINVENTARIOAPERTURA IS NOT NULL AND A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),A.FECHAINICIO,103)", "Fecha Inicio", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            ' Label6.Tag takes the chosen code so Modificar and Eliminar act on it, while the
            ' dtCodigo position is left unchanged. AsignarDataBindsBuscar then replaces
            ' Label6.Text with the opening number.
            Label6.Tag = Campo_clave_tablas
            Label6.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Removes bindings from the form and from every bound control, so the values already pushed
    ''' stay as plain control values.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label6.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Each Binding pushes its value into the control when it is added, and the bindings are
    ''' cleared at the end. This leaves plain values that later edits cannot write back into the
    ''' tables. Label6.Tag must be bound first, because its value is the code used to fetch the
    ''' detail row.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        Label6.DataBindings.Add(New Binding("Tag", dtCodigo, "CODINVENTARIOAPERTURA"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentAperturaInventario.DsRecorrerDescripcion(Val(Label6.Tag))

        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIOAPERTURA"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINICIO"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAFIN"))
        ' Only the branch code comes from the detail row. The branch number and description are
        ' looked up from it.
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
        LimpiarDatabinds()
    End Sub
    ''' <summary>
    ''' Works like AsignarDataBinds, but takes the opening code from the search result instead of
    ''' the dtCodigo position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentAperturaInventario.DsRecorrerDescripcion(parametro)
        Label6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMINVENTARIOAPERTURA"))
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAINICIO"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAFIN"))
        TextBox1.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
        Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)
        LimpiarDatabinds()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in StringCadena is zeroed and later marked handled, so it never
        ' reaches the text box. Enter moves on to the opening date.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = Keys.Enter
                    Fecha1.Focus()
            End Select
        End If
        Select Case KeyAscii
            ' The asterisk only gets this far if it is in StringCadena, because a rejected
            ' character is already 0. It opens the branch search, and e.Handled keeps the asterisk
            ' out of the text.
            Case 42 '*
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Campo_clave_tablas
                    TextBox1.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Applies the same character filter as TextBox1. Enter moves to the closing date.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = Keys.Enter
                    Fecha2.Focus()
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Applies the same character filter. Enter moves to the save button, ending the Enter
        ' chain of branch, opening date, closing date.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            Select Case KeyAscii
                Case Is = Keys.Enter
                    cmdGrabar.Focus()
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down cycle focus through branch, opening date and closing date as a ring,
        ' wrapping at both ends.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Shows whatever message the shared branch-code validation returns for the typed code.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        ' Applies only in insert mode. A branch that still has an opening without FECHAFIN cannot
        ' get a new one, so the insert is cancelled and the last record is shown.
        If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
            Dim valor As String
            valor = funcion.ExecuteScalar("SELECT CODINVENTARIOAPERTURA FROM APERTURACIERREINVENTARIO WHERE CODSUCURSAL = " & Val(TextBox1.Tag) & " AND FECHAFIN IS NULL")
            If valor > 0 Then
                Mensaje("No puede realizar una apertura antes de cerrar el inventario anterior!!")
                Call Cancelar()
                Call Ultimo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the number of unconfirmed transfers into the branch. Val turns a non-numeric branch
    ''' code into 0.
    ''' </summary>
    Public Function VerificarTransferencias(ByVal Sucursal As String) As Long
        Dim cont, valor As Long
        valor = 0
        cont = funcion.ExecuteScalar("SELECT COUNT(CODTRANSFERENCIA) FROM TRANFERENCIA WHERE ACEPTADO = 0 AND SUCURSALDESTINO = " & Val(Sucursal))
        Return cont
    End Function
    Public Sub Imprimir_Transferencia(ByVal CodTransferencia As String, Optional ByVal Reimpresion As Byte = 0)
        Dim campo_clave As String
        Dim campos_adicionales As String
        Dim where As String
        Dim codigo As String
        Dim dt As New DataTable
        Dim inf As New SentInformes.Informes
        campos_adicionales = "P.DESPRODUCTO"
        Dim A As Object
        ' When reprinting, the codes of transfers linked to the displayed opening are appended to
        ' the given string, each followed by a comma.
        If Reimpresion = 1 Then
            dt = funcion._dt("SELECT * FROM TRANSFERENCIAINVENTARIO WHERE CODINVENTARIOAPERTURA = " & Val(Label6.Tag))
            Dim i As Long
            For i = 0 To dt.Rows.Count - 1
                CodTransferencia = CodTransferencia & dt.Rows(i).Item("CODTRANSFERENCIA") & ","
            Next
            Try
                ' With no linked transfers the string is still empty, so Remove(-1, 1) throws.
                ' That exception is the signal for the "no confirmed transfers" message.
                CodTransferencia = CodTransferencia.Remove((CodTransferencia.Length - 1), 1)
            Catch ex As Exception
                Mensaje("No hay transferencias confirmadas con esta apertura")
                Exit Sub
            End Try
        End If
        ' The list becomes an IN filter. For example, "15,16" gives " AND TRA.CODTRANSFERENCIA IN
        ' (15,16) ".
        where = " AND TRA.CODTRANSFERENCIA IN (" & CodTransferencia & ") "
        ' A is declared as Object, so SetDataSource is resolved late, at run time.
        A = New Reportes.infControlCargaTransferencias_Obligado
        A.SetDataSource(inf.infControlCargaTransferencias_Obligado(where, EmpCodigo))
        Dim ver As New VerInformes
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = A
        ver.WindowState = FormWindowState.Maximized
        ' The viewer opens maximized and without the group tree, and it is shown modeless, so the
        ' form stays usable.
        ver.Show()
    End Sub
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ' Reprints the transfers confirmed under the displayed opening: an empty list with
        ' Reimpresion set to 1 makes the method collect them itself.
        Imprimir_Transferencia("", 1)
    End Sub
End Class
End Namespace
