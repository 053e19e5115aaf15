' Maintains the machines recorded against a customer. The form steps through a table of customer
' codes, shows the chosen customer's number and surname, and lists that customer's machines in a
' grid; the detail boxes below the grid insert, modify or delete one machine through SentMaquina.
' The navigation methods call VerificarDatos first, so the code table is queried only when
' CargarDatos is True. After that they move the BindingContext position and rebind. Typing '*' in
' a lookup box calls Buscar_Tabla and copies Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas into the box's Tag, its Text and a label. The gradient colours are read
' from ElriVo.xml when the form is built and written back when it closes.
Imports WinPopup.WinPopup
Imports Funcion.Funcion
Imports SentMaquinas.MaqCliente
Imports System.IO
Imports System.Reflection
Imports System.Xml
Namespace Stock
Partial Public Class MaqCliente
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every query, insert, update and delete on this form goes through this one object.
    ''' </summary>
    Private SentMaquina As New SentMaquinas.MaqCliente()
    ''' <summary>
    ''' True means dtCodigo must be requeried on the next VerificarDatos. It starts True and
    ''' Eliminar and Cancelar set it back to True, so rows deleted or added elsewhere show up.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names written back to ElriVo.xml by _Closing.
    ''' </summary>
    Dim color1, color2 As String
    ''' <summary>
    ''' TEXT_ANTERIOR is TextBox3 as it was when a grid row was picked; TEXT_ACTUAL follows
    ''' TxtMoneda1 on every change.
    ''' </summary>
    Dim TEXT_ANTERIOR, _
    TEXT_ACTUAL As String
    ''' <summary>
    ''' anterior_prioridad is TextBox7 as it was when a grid row was picked; actual_prioridad
    ''' follows TextBox7 on every change.
    ''' </summary>
    Dim anterior_prioridad, _
    actual_prioridad As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AsignarEventos(Me)
        ' Limpiar only touches controls and the grid here; the DataTables are created later, in
        ' texto during Load.
        Limpiar()
        Configuraciones()
    End Sub

#End Region

#Region " COLOR DE FONDO "
    ''' <summary>
    ''' color1 and color2 are assigned only here, and _Closing writes whatever they hold back to the
    ''' settings file. The name saved is what Configuraciones later passes to Funcion.AColor, so
    ''' both ends must keep the same format.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' OnPaintBackground reads the two colour controls directly, so the repaint already shows
        ' the new colours before the names are stored.
        Me.Refresh()
        ' Color.Name gives a known colour's name such as "Red", or a hex ARGB string for a custom
        ' colour. Funcion.AColor must accept both forms.
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. Any exception is swallowed, so a failed paint leaves the
    ''' area unpainted rather than stopping the form. One example is an empty client rectangle while
    ''' the form is minimized, where LinearGradientBrush rejects a zero-size rectangle.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        With e
            Dim Brocha As Brush
            Try
                Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                .Graphics.FillRectangle(Brocha, Me.ClientRectangle)
            Catch
            Finally
                ' Brocha stays Nothing when the brush constructor threw, so only a brush that was
                ' actually created is disposed.
                If Brocha IsNot Nothing Then Brocha.Dispose()
            End Try
        End With
    End Sub
#End Region

#Region " FUNCIONES PRIVADAS "
    ''' <summary>
    ''' Runs on every resize. The gradient depends on ClientRectangle, so the whole form is
    ''' repainted. DGStyle is rebuilt too, and any error from it is ignored so resizing never fails.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the background colours from ElriVo.xml in the assembly's folder. Keys are the form
    ''' Name plus "Color1" or "Color2" under configuration/Usuario. If the file or either element is
    ''' missing, this throws from the constructor.
    ''' </summary>
    Private Sub Configuraciones()
        ' ElriVo.xml is looked up beside the assembly that contains this form, not in the current
        ' working directory.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim rutaEnsamblado As String = asm.Location
        Dim rutaEXE = rutaEnsamblado
        rutaEXE = Path.GetDirectoryName(rutaEnsamblado)
        Dim miInfo As New System.IO.FileInfo(rutaEXE & "\ElriVo.xml")
        Dim myDocument As New XmlDocument
        myDocument.Load(miInfo.FullName)

        ' The XmlNode indexers return Nothing when configuration or Usuario is absent, and
        ' enumerating Nothing throws. Only "add" children are examined; an "add" element without a
        ' key attribute also throws here.
        For Each oNodeChildren As XmlNode In myDocument("configuration")("Usuario")
            If oNodeChildren.Name = "add" Then

                ' For a form named F, the keys matched are "FColor1" and "FColor2". When a key
                ' appears twice, the later element wins.
                If oNodeChildren.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(oNodeChildren.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If oNodeChildren.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(oNodeChildren.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads the file instead of keeping the copy from Configuraciones, overwrites the value
    ''' attribute of the two matching keys and saves the whole document. A key that is not already
    ''' in the file is never added. A missing file or element throws from the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim rutaEnsamblado As String = asm.Location
        Dim rutaEXE = rutaEnsamblado
        rutaEXE = Path.GetDirectoryName(rutaEnsamblado)
        Dim miInfo As New System.IO.FileInfo(rutaEXE & "\ElriVo.xml")
        Dim myDocument As New XmlDocument
        myDocument.Load(miInfo.FullName)
        For Each oNodeChildren As XmlNode In myDocument("configuration")("Usuario")
            If oNodeChildren.Name = "add" Then
                If oNodeChildren.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    oNodeChildren.Attributes.GetNamedItem("value").Value = color1
                End If
                If oNodeChildren.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    oNodeChildren.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        myDocument.Save(miInfo.FullName)
    End Sub

    ''' <summary>
    ''' Attached with AddHandler in texto rather than with Handles. Character code 27 is Escape,
    ''' which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iUnicode As Short
        iUnicode = Asc(e.KeyChar)
        If iUnicode = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Turns the delete, search and record-navigation buttons back on; Nuevo and
    ''' DeshabilitarBotones turn off the same six.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub
    ''' <summary>
    ''' Queries the customer codes only once per CargarDatos cycle. A Tag of 0 means no customer has
    ''' been chosen, so AsignarDataBinds takes the customer at the current position of dtCodigo.
    ''' Otherwise _AsignarDataBinds reloads the customer already held in TextBox1.Tag.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ' dtCodigo must already exist, so texto has to run before the first call. The clear
            ' empties the old table before the reference is replaced.
            dtCodigo.Rows.Clear()
            dtCodigo = SentMaquina.DsRecorrerCodigo(EmpCodigo)

            If TextBox1.Tag = 0 Then
                AsignarDataBinds()
            Else
                _AsignarDataBinds()
            End If

            ' From now on, Primero, Anterior, Siguiente and Ultimo only move the position without
            ' requerying.
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the customer header and most detail fields; TextBox3 and TextBox4 are left for
    ''' LimpiarDetMaquina. It does not reset TextBox1.Tag, so a following VerificarDatos reloads the
    ''' same customer. Setting modificar to 0 puts the detail area back in new-entry mode.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""

        ' Back in new-entry mode, TextBox1_Validated validates a typed customer number again
        ' instead of restoring it.
        modificar = 0
        dGMaquina.DataSource = Nothing
        dGMaquina.TableStyles.Clear()
    End Sub
    ''' <summary>
    ''' Must run before VerificarDatos, because it creates the three DataTables that VerificarDatos
    ''' and AsignarDataBinds clear.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New System.Data.DataTable("CODIGO")
        dtDescripcion = New System.Data.DataTable("DESCRIPCION")
        ' DGStyle maps its columns to a table named RESULTADO, so the table returned by
        ' CargarPrecio must carry that name for the grid styles to apply.
        dt = New System.Data.DataTable("RESULTADO")

        Label1.Text = "Cliente*"
        Label6.Text = "Estado"
        Label7.Text = "Codigo Máquina*"
        Label19.Text = "Numero Máquina"
        Label12.Text = "Estado*"
        Label10.Text = "Observación"

        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(Me.cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(Me.cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(Me.cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(Me.cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(Me.cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(Me.cmdbuscar, "Busca registros")

        dGMaquina.CaptionText = "Máquinas"

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        ' texto is called only from _Load, so Salir is attached once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

#Region " MANTENIMIENTO "
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The order matters: texto creates dtCodigo before VerificarDatos calls Rows.Clear on it.
        texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        ' HabilitarBotonesDet after each move puts the detail boxes back in their editable state.
        Primero()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Locks navigation and deletion and sends focus to the search button, so the next step is
    ''' picking a customer.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            cmdbuscar.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Removes every record of the customer in TextBox1.Tag with one EliminarTodo call, after a
    ''' Yes/No confirmation. On failure the screen is left unchanged.
    ''' </summary>
    Public Sub Eliminar()
        If MsgBox("¿Esta Seguro de Eliminar todas las Listas del Producto? " & vbCrLf & Label2.Text, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Mantenimiento de Precio") = MsgBoxResult.Yes Then
            If (SentMaquina.EliminarTodo(Val(TextBox1.Tag), UsuCodigo, EmpCodigo) = True) Then
                Limpiar()
                ' The deleted customer may no longer be in the code table, so the table is forced
                ' to be requeried.
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registros Eliminados")
                CargarGrilla()
                HabilitarBotonesDet()
                TextBox6.Focus()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlocks the customer box and reloads through VerificarDatos. Because Limpiar keeps
    ''' TextBox1.Tag, the customer that was showing is loaded again.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub
    Public Sub Primero()
        VerificarDatos()
        ' BindingContext.Item returns the CurrencyManager of dtCodigo. Its Position setter clamps
        ' to the range 0 to Count-1.
        BindingContext.Item(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        ' At position 0, subtracting 1 asks for -1, which clamps back to 0, so the first customer
        ' is simply reloaded.
        BindingContext.Item(dtCodigo).Position -= 1
        AsignarDataBinds()
        HabilitarBotonesDet()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        BindingContext.Item(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        ' With 5 customer codes the position becomes 4. With no rows the position stays where the
        ' CurrencyManager leaves it.
        BindingContext.Item(dtCodigo).Position = BindingContext.Item(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    Private Sub Buscar()
        ' The customer lookup also shows NOMBRE headed "Propietario" and FECHAINGRESO formatted by
        ' SQL Server CONVERT style 103, which is dd/mm/yyyy.
        Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", _
                      "", "", "", "NOMBRE", "Propietario", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

        ' A value of 0 means the lookup closed without a choice, and the form is left as it was.
        If Campo_clave_tablas <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            Dim sucursal As String = ""
            ' The default branch is the one numbered "001", then the one numbered "CEN", and
            ' finally SucCodigo. The code treats a result of "0" as not found.
            sucursal = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "001", EmpCodigo)
            If sucursal <> "0" Then
                TextBox5.Tag = sucursal
            Else
                sucursal = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "CEN", EmpCodigo)
                If sucursal <> "0" Then
                    TextBox5.Tag = sucursal
                Else
                    TextBox5.Tag = SucCodigo
                End If
            End If

            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)

            ' The currency always starts as MONEDA1. The Tag holds its CODMONEDA and the box shows
            ' the number.
            TextBox9.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox9.Text = MONEDA1
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)

            TextBox5.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adding a Binding copies the current row's value into the control property, and clearing the
    ''' bindings afterwards keeps those values but detaches them. This gives a one-time copy, so
    ''' later typing never writes back into the tables. Tag is bound first because
    ''' DsRecorrerDescripcion reads it on the next line.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODCLIENTE"))
        ' The clear only empties the old table, since the variable is then replaced by the new
        ' query result.
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMaquina.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetMaquina()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Same copy-and-detach sequence as AsignarDataBinds, but TextBox1.Tag is kept as it is instead
    ''' of being taken from dtCodigo.
    ''' </summary>
    Private Sub _AsignarDataBinds()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMaquina.DsRecorrerDescripcion(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetMaquina()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Loads the customer by the given code and also resets TextBox1.Tag from the result's
    ''' CODCLIENTE, so the Tag matches the row that was found.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentMaquina.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label2.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        CargarGrilla()
        LimpiarDetMaquina()
        HabilitarBotonesDet()
    End Sub


    ''' <summary>
    ''' A character not found in StringCadena becomes 0 and is swallowed. Because this filter runs
    ''' first, Enter (13) and '*' (42) only act if StringCadena contains them. Enter moves to
    ''' TextBox6. '*' opens the customer lookup unless the box is read-only.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then TextBox6.Focus()
        If iUnicode = 42 And TextBox1.ReadOnly = False Then
            Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", _
                      "", "", "", "NOMBRE", "Propietario", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas

                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Branch box: Enter moves to TextBox6 and '*' opens the branch lookup while the box is
    ''' editable.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then TextBox6.Focus()
        If iUnicode = 42 And TextBox5.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", _
                      "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas

                Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Machine-number box: there is no lookup, and Enter moves to TextBox7.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then TextBox7.Focus()

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Machine box: '*' opens the machine list, and Enter moves on to the machine number.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then TextBox4.Focus()
        If iUnicode = 42 And TextBox6.ReadOnly = False Then
            Buscar_Tabla("MAQUINA", "DESMAQUINA", "CODMAQUINA", "NUMMAQUINA", "Listas de Máquinas", _
                      "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas

                Label3.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' State box: the lookup does not check ReadOnly, so '*' works even while the box is locked.
    ''' Enter moves to the observation box TextBox3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then TextBox3.Focus()
        If iUnicode = 42 Then
            Buscar_Tabla("ESTADOMAQUINA", "DESCRIPCION", "CODESTADO", "NUMESTADO", "Estado de Máquinas", _
                      "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas

                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter in the observation box saves the detail row directly through GrabarMaquina.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then GrabarMaquina()

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' HabilitarBotonesDet and NuevaMaquina keep TextBox9 read-only, so this '*' lookup is normally
    ''' blocked and the currency stays as Buscar set it.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then TextBox7.Focus()
        If iUnicode = 42 And TextBox9.ReadOnly = False Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", _
                      "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas

                Label4.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If iUnicode = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter in TxtMoneda1 also saves the detail row.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim iUnicode As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(iUnicode)) = 0 Then iUnicode = 0
        If iUnicode = 13 Then GrabarMaquina()

        If iUnicode = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The arrow keys move focus around a fixed order. From TextBox3, Down returns to TextBox6, so
    ''' TextBox6, TextBox7 and TextBox3 form a loop.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir
                TxtMoneda1.Focus()
            Case Keys.Down 'Bajar
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir
                cmdbuscar.Focus()
            Case Keys.Down 'Bajar
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir
                cmdbuscar.Focus()
            Case Keys.Down 'Bajar
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir
                TextBox6.Focus()
            Case Keys.Down 'Bajar
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir
                TextBox7.Focus()
            Case Keys.Down 'Bajar
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir
                TextBox6.Focus()
            Case Keys.Down 'Bajar
                TextBox7.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up 'Subir

                TextBox7.Focus()
            Case Keys.Down 'Bajar

                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' In new-entry mode, a typed customer number is checked and the customer is reloaded by its
    ''' Tag. While a grid row is being edited, the number is restored from the Tag, so the customer
    ''' cannot change during an edit.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If modificar = 0 Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODCLIENTE", "CLIENTES", "APELLIDO", "NUMCLIENTE", EmpCodigo))
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox5, Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox6, Label3, "CODMAQUINA", "MAQUINA", "DESMAQUINA", "NUMMAQUINA", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox7, Label5, "CODESTADO", "ESTADOMAQUINA", "DESCRIPCION", "NUMESTADO", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox9, Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' A change of currency changes the number of decimals TxtMoneda1 accepts.
        DecimalMoneda()
    End Sub


    ''' <summary>
    ''' Requeries the machines of the customer in TextBox1.Tag. The result is shown only when the
    ''' grid is visible and a customer number is present. Selecting the last row works like this:
    ''' with 3 rows, CurrentCell becomes row 2, column 0. An empty result unbinds the grid and
    ''' removes its style. Focus always ends on the machine box.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentMaquina.CargarPrecio(Val(TextBox1.Tag), CANDECIMALESIMPORTE, EmpCodigo)
        If dGMaquina.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGMaquina.DataSource = dt
                Dim row As Integer = dt.Rows.Count - 1
                Dim dcItems As New DataGridCell(row, 0)
                dGMaquina.CurrentCell = dcItems
            Else
                dGMaquina.TableStyles.Clear()
                dGMaquina.DataSource = Nothing
            End If
        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Only makes the grid visible without requerying. The rows appear on the next CargarGrilla.
    ''' </summary>
    Public Sub Grilla()
        If dGMaquina.Visible = True Then
        Else
            dGMaquina.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' The column order matters: dGPrecio_MouseUp reads positions 0 (NUMMAQUINA), 1 (NUMERO), 3
    ''' (NUMESTADO) and 5 (OBSERVACION). NUMESTADO has width 0, so it is hidden but still keeps
    ''' position 3.
    ''' </summary>
    Private Sub DGStyle()

        Dim myStyle As New DataGridTableStyle
        myStyle.MappingName = "RESULTADO"
        myStyle.AlternatingBackColor = Color.LightGray
        Dim myColStyle As New DataGridTextBoxColumn

        myColStyle.MappingName = "NUMMAQUINA"
        myColStyle.HeaderText = "Cod Máquina"
        myColStyle.Width = 70
        myStyle.GridColumnStyles.Add(myColStyle)

        myColStyle = New DataGridTextBoxColumn
        myColStyle.MappingName = "NUMERO"
        myColStyle.HeaderText = "Num Máquina"
        myColStyle.Width = 70
        myStyle.GridColumnStyles.Add(myColStyle)

        myColStyle = New DataGridTextBoxColumn
        myColStyle.MappingName = "DESMAQUINA"
        myColStyle.HeaderText = "Nombre de la Máquina"
        myColStyle.Width = 200
        myStyle.GridColumnStyles.Add(myColStyle)

        myColStyle = New DataGridTextBoxColumn
        myColStyle.MappingName = "NUMESTADO"
        myColStyle.HeaderText = "NUMEstado"
        myColStyle.Width = 0
        myStyle.GridColumnStyles.Add(myColStyle)

        myColStyle = New DataGridTextBoxColumn
        myColStyle.MappingName = "DESCRIPCION"
        myColStyle.HeaderText = "Estado"
        myColStyle.Width = 120
        myStyle.GridColumnStyles.Add(myColStyle)

        myColStyle = New DataGridTextBoxColumn
        myColStyle.MappingName = "OBSERVACION"
        myColStyle.HeaderText = "Observación"
        myColStyle.Width = 270
        myStyle.GridColumnStyles.Add(myColStyle)

        myStyle.SelectionBackColor = Color.PaleGreen
        ' A second style with the same MappingName cannot be added to the collection, and _Resize
        ' calls this method again and again, so the old style is removed first.
        dGMaquina.TableStyles.Clear()

        dGMaquina.TableStyles.Add(myStyle)
        dGMaquina.ReadOnly = True
        dGMaquina.CaptionText = "Máquinas"
    End Sub

    ''' <summary>
    ''' Clicking a grid row copies it into the detail boxes and switches to edit mode. The codes
    ''' behind the machine and state numbers are looked up again, the branch, machine and currency
    ''' boxes are locked, and focus goes to the observation box.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, _
ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGMaquina.MouseUp
        Try
            ' Reset first, so an exception part-way through leaves the form in new-entry mode
            ' rather than edit mode.
            modificar = 0
            Dim dgGrid As DataGrid = CType(sender, DataGrid)
            Dim htiInfo As DataGrid.HitTestInfo = dgGrid.HitTest(e.X, e.Y)
            'determinar si es la fila de nombres

            If htiInfo.Row = -1 Then Exit Sub
            'obtener el valor seleccionado y ponerlo en los controles

            TextBox6.Text = dGMaquina.Item(htiInfo.Row, 0)
            ' These cell positions depend on the column order built in DGStyle.
            TextBox4.Text = dGMaquina.Item(htiInfo.Row, 1)
            TextBox7.Text = dGMaquina.Item(htiInfo.Row, 3)
            TextBox3.Text = dGMaquina.Item(htiInfo.Row, 5)
            TextBox6.Tag = funcion.Validar_Tabla("CODMAQUINA", "MAQUINA", "NUMMAQUINA", TextBox6.Text, EmpCodigo)

            Label3.Text = funcion.Descripcion_Tabla("DESMAQUINA", "MAQUINA", "NUMMAQUINA", TextBox6.Text.Trim, EmpCodigo)

            TextBox7.Tag = funcion.Validar_Tabla("CODESTADO", "ESTADOMAQUINA", "NUMESTADO", TextBox7.Text, EmpCodigo)
            Label5.Text = funcion.Descripcion_Tabla("DESCRIPCION", "ESTADOMAQUINA", "NUMESTADO", TextBox7.Text, EmpCodigo)

            ' From here, TextBox1_Validated restores the customer number instead of validating a
            ' new one.
            modificar = 1

            dGMaquina.Select(htiInfo.Row) 'ACTIVAR SELECCION DE TODA LA FILA
            cmdSiguiente.Enabled = True

            'no poder modificar
            TextBox5.ReadOnly = True
            TextBox6.ReadOnly = True
            TextBox9.ReadOnly = True
            TxtMoneda1.ReadOnly = False
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            TextBox3.Focus()
        End Try
        ' Clicks on the header or outside the rows leave through Exit Sub. Finally still moves
        ' focus to TextBox3, but these two snapshots are skipped.
        TEXT_ANTERIOR = TextBox3.Text
        anterior_prioridad = TextBox7.Text
    End Sub

    ''' <summary>
    ''' The machine, its number and its state are required and are checked in that order, with focus
    ''' sent to the first empty box. If a record already exists for this customer, branch SucCodigo,
    ''' machine and number, it is modified; otherwise a new one is inserted. The branch is always
    ''' SucCodigo, not TextBox5.Tag. A successful save refreshes the grid and clears the detail
    ''' boxes for the next entry.
    ''' </summary>
    Public Sub GrabarMaquina()
        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese una Máquina")
            TextBox6.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            Mensaje("Ingrese un Número de Máquina")
            TextBox4.Focus()
        ElseIf TextBox7.Text.Trim = "" Then
            Mensaje("Ingrese un Estado")
            TextBox7.Focus()
        Else
            If SentMaquina.ExisteDetallePrecio(Val(TextBox1.Tag), SucCodigo, EmpCodigo, Val(TextBox6.Tag), TextBox4.Text) Then
                TxtMoneda1.Enabled = True

                If SentMaquina.Modificar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox7.Tag), SucCodigo, TextBox3.Text, UsuCodigo, EmpCodigo, TextBox4.Text) Then
                    Mensaje("Se ha modificado correctamente la Máquina")
                    CargarGrilla()
                    NuevaMaquina()
                    HabilitarBotones()
                    HabilitarBotonesDet()
                Else
                    Mensaje("La Máquina del Cliente no se modifico")
                End If
            Else
                estado_generacion = 0
                If SentMaquina.Insertar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox7.Tag), TextBox3.Text, UsuCodigo, EmpCodigo, TextBox4.Text) Then
                    Mensaje("Se ha guardado correctamente la Máquina")
                    CargarGrilla()
                    NuevaMaquina()
                    HabilitarBotones()
                Else
                    Mensaje("La Máquina del Cliente no se ha guardado")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears only the detail area, so the customer header and grid remain as they are.
    ''' </summary>
    Public Sub LimpiarDetMaquina()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        TxtMoneda1.Text = ""
    End Sub
    ''' <summary>
    ''' Does nothing until a customer is shown. Otherwise it unlocks the branch, machine and
    ''' observation boxes, returns to new-entry mode and clears the details.
    ''' </summary>
    Public Sub NuevaMaquina()
        If TextBox1.Text = "" Then Exit Sub
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        TextBox3.ReadOnly = False
        modificar = 0
        LimpiarDetMaquina()
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' The confirmation is asked before the checks, so an empty machine or customer is reported
    ''' only after the user answers Yes. The record is identified by customer, machine, state code
    ''' and machine number.
    ''' </summary>
    Public Sub EliminarMaquina()
        If MsgBox("¿Esta Seguro de Eliminar la Máquina? " & TextBox6.Text & " - " & Label3.Text & " del Cliente " & Label2.Text, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Máquinas por Clientes") = MsgBoxResult.Yes Then
            If TextBox6.Text = "" Then
                Mensaje("No ha elegido una Máquina a eliminar")
            Else
                If TextBox1.Text = "" Then
                    Mensaje("No ha seleccionado un Cliente")
                Else

                    Dim sucursal As String = ""
                    sucursal = funcion.Descripcion_Tabla("CODSUCURSAL", "PRECIO", "CODPRODUCTO = " & Val(TextBox1.Tag) & " AND CODLISTA = " & Val(TextBox6.Tag) & " AND CODPRIORIDAD", TextBox7.Tag, EmpCodigo)


                    ' On success the grid is refreshed and the detail area is reset for a new
                    ' entry; on failure the boxes keep their values.
                    If SentMaquina.Eliminar(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox7.Tag), UsuCodigo, EmpCodigo, TextBox4.Text) Then
                        Mensaje("La Máquina se ha eliminado")

                        CargarGrilla()
                        NuevaMaquina()
                    Else
                        Mensaje("La Máquina no se ha eliminado")
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' A currency whose DECIMALES is "0" gives TxtMoneda1 zero decimals. Any other value, "2" for
    ''' example, gives CANDECIMALESIMPORTE rather than the currency's own count.
    ''' </summary>
    Public Sub DecimalMoneda()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda1.TxtMonedaDecimales = canDecimales
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub
    Private Sub cmdNuevoPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevaMaquina()
    End Sub
    Private Sub cmdGrabarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarMaquina()
    End Sub
    Private Sub cmdEliminarPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarMaquina()
    End Sub

    ''' <summary>
    ''' Despite its name, this sets the detail boxes' ReadOnly flags instead of enabling buttons. It
    ''' undoes the locks set by dGPrecio_MouseUp for the branch and machine boxes, while the
    ''' currency box stays locked.
    ''' </summary>
    Private Sub HabilitarBotonesDet()

        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False

    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        actual_prioridad = TextBox7.Text
    End Sub

#End Region

#Region " DECLARACION DE VARIABLES  "
    ''' <summary>
    ''' dtCodigo holds the customer codes that navigation moves through, dtDescripcion holds the
    ''' selected customer's number and surname, and dt holds the grid rows.
    ''' </summary>
    Private dtCodigo As DataTable
    Private dtDescripcion As DataTable
    Private dt As DataTable
    Private condicion_guardar As Boolean
    Private estado_generacion As Integer
    Private canDecimales As Integer
    Private listabase, porcentaje, _
   redondeo As String

#End Region
    ''' <summary>
    ''' 0 means new entry and 1 means a grid row has been picked for editing. Limpiar, NuevaMaquina
    ''' and dGPrecio_MouseUp change it, and TextBox1_Validated reads it.
    ''' </summary>
    Private modificar As Integer = 0
End Class
End Namespace
