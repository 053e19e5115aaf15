Namespace Stock
''' <summary>
''' Stock > Empresa: the companies (SentEmpresa.Empresa), browsed, added, changed, looked up and
''' deleted with the buttons of the code tables' screens (RubroCliente); TextBox4 holds the code of
''' the row shown.
''' </summary>
Public Class Empresa
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup

    Private ReadOnly datos As New SentEmpresa.Empresa
    Private ds As New DataSet
    Private CargarDatos As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.SuspendLayout()
        Dim etiquetas() As System.Windows.Forms.Label = {Label1, Label2, Label3, Label5, Label6, Label7}
        Dim cajas() As System.Windows.Forms.TextBox = {TextBox1, TextBox2, TextBox3, TextBox5, TextBox6, TextBox7}
        Dim textos() As String = {"Número", "Descripción", "RUC", "Dirección", "Teléfono", "Localidad"}
        For i As Integer = 0 To 5
            etiquetas(i).Location = New System.Drawing.Point(24, 72 + i * 28)
            etiquetas(i).Size = New System.Drawing.Size(90, 20)
            etiquetas(i).Text = textos(i)
            cajas(i).CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            cajas(i).Location = New System.Drawing.Point(120, 72 + i * 28)
            cajas(i).Size = New System.Drawing.Size(If(i = 0, 100, 360), 20)
            cajas(i).MaxLength = If(i = 0, 18, 200)
            cajas(i).TabIndex = i
            cajas(i).Name = "TextBox" & If(i < 3, i + 1, i + 2)
        Next
        Me.Controls.AddRange(etiquetas)
        Me.Controls.AddRange(cajas)
        Me.TextBox4.Location = New System.Drawing.Point(240, 72)
        Me.TextBox4.Visible = False
        Me.TextBox4.Name = "TextBox4"
        Dim x As Integer = 24
        For Each b As System.Windows.Forms.Button In {cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdNuevo, cmdModificar, cmdGrabar, cmdCancelar, cmdEliminar, cmdBuscar}
            b.Location = New System.Drawing.Point(x, 252)
            b.Size = New System.Drawing.Size(76, 26)
            x += 80
            Me.Controls.Add(b)
        Next
        Me.cmdPrimero.Name = "cmdPrimero" : Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Name = "cmdAnterior" : Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Name = "cmdSiguiente" : Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Name = "cmdUltimo" : Me.cmdUltimo.Text = "&Ultimo"
        Me.cmdNuevo.Name = "cmdNuevo" : Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Name = "cmdModificar" : Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Name = "cmdGrabar" : Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Name = "cmdCancelar" : Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Name = "cmdEliminar" : Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Name = "cmdBuscar" : Me.cmdBuscar.Text = "&Buscar"
        Me.WinPopup1.Location = New System.Drawing.Point(560, 290)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Visible = False
        Me.ClientSize = New System.Drawing.Size(840, 330)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.WinPopup1)
        Me.Name = "Empresa"
        Me.Text = "Empresa"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub Empresa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

    Public Sub Mensaje(ByVal texto As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = texto
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupAutoShow = True
    End Sub

    Public Sub Limpiar()
        For Each caja As TextBox In {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7}
            caja.Text = ""
        Next
    End Sub

    Public Sub VerificarDatos()
        If CargarDatos Then
            ds = datos.DsRecorrerCodigo()
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        DeshabilitarBotones()
        TextBox4.DataBindings.Clear()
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
            Mensaje(If(datos.Modificar(Val(TextBox4.Text), TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, TextBox5.Text.Trim, TextBox6.Text.Trim, TextBox7.Text.Trim, UsuCodigo, EmpCodigo),
                       "Registro Modificado", "Registro No se Modifico"))
        ElseIf Val(funcion.ExecuteScalar("SELECT COUNT(*) FROM EMPRESA WHERE NUMEMPRESA = " & Val(TextBox1.Text))) > 0 Then
            Mensaje("El Número de Empresa ya existe")
            TextBox1.Focus()
            Exit Sub
        ElseIf datos.Insertar(TextBox1.Text.Trim, TextBox2.Text.Trim, TextBox3.Text.Trim, TextBox5.Text.Trim, TextBox6.Text.Trim, TextBox7.Text.Trim, UsuCodigo, EmpCodigo) Then
            Mensaje("Registro guardado correctamente")
        Else
            Mensaje("El registro no se ha guardado")
        End If
        TextBox1.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        If Not modificar Then Mover(Integer.MaxValue)
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        TextBox1.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>The company of the session is not deleted.</summary>
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If Val(TextBox4.Text) = 0 Then Exit Sub
        If Val(TextBox4.Text) = EmpCodigo Then
            Mensaje("No se puede eliminar la Empresa en uso")
            Exit Sub
        End If
        Dim Msg As New frmMensaje
        Msg.lblMensaje.Text = "Esta seguro de eliminar " & TextBox2.Text & "?"
        Msg.ShowDialog()
        If Msg.DialogResult = DialogResult.Yes Then
            If datos.Eliminar(Val(TextBox4.Text), TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo) Then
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
        Mover(Integer.MaxValue)
    End Sub

    ''' <summary>Moves the list's position by paso; the position stays within the rows.</summary>
    Private Sub Mover(ByVal paso As Integer)
        VerificarDatos()
        Dim lista As BindingManagerBase = Me.BindingContext(ds, "Table")
        lista.Position = CInt(Math.Max(0, Math.Min(lista.Count - 1, CLng(lista.Position) + paso)))
        Mostrar(Val(TextBox4.Text))
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("EMPRESA", "DESEMPRESA", "CODEMPRESA", "NUMEMPRESA", "Buscar Empresa", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox4.DataBindings.Clear()
            TextBox4.Text = Campo_clave_tablas
            Mostrar(Campo_clave_tablas)
        End If
    End Sub

    ''' <summary>TextBox4 follows the list's position; the other boxes are read for its code.</summary>
    Private Sub AsignarDataBinds()
        TextBox4.DataBindings.Clear()
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.CODEMPRESA"))
        Mostrar(Val(TextBox4.Text))
    End Sub

    Private Sub Mostrar(ByVal codigo As Long)
        Dim dt As DataTable = datos.Descripcion(codigo)
        Dim fila As DataRow = If(dt.Rows.Count > 0, dt.Rows(0), Nothing)
        Dim columnas() As String = {"NUMEMPRESA", "DESEMPRESA", "RUCCONTRIBUYENTE", "DIRECCION", "TELEFONO", "LOCALIDAD"}
        Dim cajas() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox5, TextBox6, TextBox7}
        For i As Integer = 0 To 5
            cajas(i).Text = If(fila Is Nothing, "", (fila(columnas(i)) & "").Trim)
        Next
    End Sub
End Class
End Namespace
