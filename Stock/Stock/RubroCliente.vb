Namespace Stock
''' <summary>
''' The customers' trades (Movimientos > Rubro de Cliente): a number and a description per company,
''' browsed, added, changed, looked up and deleted as the other code tables' screens do. The kinds of
''' notification (TipoNotificaciones) are kept on the same screen over their own table.
''' </summary>
Partial Public Class RubroCliente
    Private ReadOnly datos As SentTablas.TablaReparto
    ''' <summary>The table's suffix: its columns are COD, NUM and DES followed by it.</summary>
    Private ReadOnly sufijo As String
    Private ds As New DataSet
    Private DsMover As New DataSet
    Private CargarDatos As Boolean = True

    Public Sub New()
        Me.New(New SentRubroCliente.RubroCliente, "RUBROCLIENTE", "Rubro de Cliente")
    End Sub

    Protected Sub New(ByVal datos As SentTablas.TablaReparto, ByVal sufijo As String, ByVal titulo As String)
        InitializeComponent()
        Me.datos = datos
        Me.sufijo = sufijo
        Me.Text = titulo
    End Sub

    Private Sub RubroCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    ''' <summary>Browse mode: navigation and editing on, Grabar and Cancelar off; DeshabilitarBotones is its inverse.</summary>
    Public Sub HabilitarBotones()
        Botones(True)
    End Sub

    Public Sub DeshabilitarBotones()
        Botones(False)
    End Sub

    Private Sub Botones(ByVal navegar As Boolean)
        For Each b As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    ''' <summary>"0" means there is nothing to report.</summary>
    Public Sub Mensaje(ByVal texto As String)
        If texto <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = texto
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupAutoShow = True
        End If
    End Sub

    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            ds = datos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        DeshabilitarBotones()
        Limpiar()
        TextBox1.Focus()
    End Sub

    ''' <summary>The caption of cmdGrabar tells the mode: "&amp;Grabar" inserts, "&amp;Grabar Mod." changes the row of TextBox4's code.</summary>
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        If Val(TextBox4.Text) = 0 Then Exit Sub
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        Dim modificar As Boolean = cmdGrabar.Text = "&Grabar Mod."
        If modificar Then
            Mensaje(If(datos.Modificar(Val(TextBox4.Text), TextBox2.Text, UsuCodigo, EmpCodigo), "Registro Modificado", "Registro No se Modifico"))
        ElseIf datos.Insertar(TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
            Mensaje("Registro guardado correctamente")
        Else
            Mensaje("El registro no se ha guardado")
        End If
        TextBox1.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        If Not modificar Then Ultimo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        TextBox1.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If Val(TextBox4.Text) = 0 Then Exit Sub
        Dim Msg As New frmMensaje
        Msg.lblMensaje.Text = "Esta seguro de eliminar " & TextBox2.Text & "?"
        Msg.ShowDialog()
        If Msg.DialogResult = DialogResult.Yes Then
            If datos.Eliminar(Val(TextBox4.Text)) Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Mover(-Integer.MaxValue)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Mover(-1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Mover(1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Ultimo()
        Mover(Integer.MaxValue)
    End Sub

    ''' <summary>Moves the list's position by paso; the position stays within the rows.</summary>
    Private Sub Mover(ByVal paso As Integer)
        VerificarDatos()
        Dim lista As BindingManagerBase = Me.BindingContext(ds, "Table")
        lista.Position = CInt(Math.Max(0, Math.Min(lista.Count - 1, CLng(lista.Position) + paso)))
        AsignarDataBinds()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla(sufijo, "DES" & sufijo, "COD" & sufijo, "NUM" & sufijo, "Buscar " & Me.Text, "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox4.DataBindings.Clear()
            TextBox4.Text = Campo_clave_tablas
            Mostrar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>TextBox4 follows the list's position; the number and description are read for its code.</summary>
    Private Sub AsignarDataBinds()
        TextBox4.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.COD" & sufijo))
        Mostrar(Val(TextBox4.Text))
    End Sub

    Private Sub Mostrar(ByVal codigo As Long)
        DsMover = datos.DsRecorrerDescripcion(codigo, EmpCodigo)
        Dim fila As DataRow = If(DsMover.Tables(0).Rows.Count > 0, DsMover.Tables(0).Rows(0), Nothing)
        TextBox1.Text = If(fila Is Nothing, "", fila("NUM" & sufijo) & "")
        TextBox2.Text = If(fila Is Nothing, "", fila("DES" & sufijo) & "")
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If cmdGrabar.Enabled And Not TextBox1.ReadOnly Then
            Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, TextBox1, TextBox2, "COD" & sufijo, sufijo, "NUM" & sufijo, EmpCodigo))
        End If
    End Sub

    Private ReadOnly sentFuncion As New Funcion.Funcion
End Class
End Namespace
