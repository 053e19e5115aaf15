Namespace Stock
''' <summary>
''' The search dialog of the screens that load its rows themselves: Cargar_Datos takes the reader of
''' Funcion.Buscar, Buscar_Tabla or BuscarCuenta (CODIGO, NUMCODIGO, DESCRIPCION). Typing filters the
''' rows by number or description; Aceptar, Enter or a double click closes it with OK and the chosen
''' row in ResultadoBusqueda: CodBuscar and CodBuscarCuenta its code, NumBuscar and NumBuscarCuenta
''' its number, DescripcionBuscar its description.
''' </summary>
Public Class Buscar
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents dgResultado As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    Private ReadOnly datos As New DataTable
    Private condicion As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TxtBuscar = New System.Windows.Forms.TextBox
        Me.dgResultado = New System.Windows.Forms.DataGridView
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.TxtBuscar.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.TxtBuscar.Location = New System.Drawing.Point(12, 12)
        Me.TxtBuscar.Size = New System.Drawing.Size(456, 20)
        Me.TxtBuscar.TabIndex = 0
        Me.dgResultado.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.dgResultado.AllowUserToAddRows = False
        Me.dgResultado.AllowUserToDeleteRows = False
        Me.dgResultado.ReadOnly = True
        Me.dgResultado.MultiSelect = False
        Me.dgResultado.RowHeadersVisible = False
        Me.dgResultado.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.dgResultado.Location = New System.Drawing.Point(12, 40)
        Me.dgResultado.Size = New System.Drawing.Size(456, 280)
        Me.dgResultado.TabIndex = 1
        Me.btnAceptar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnAceptar.Location = New System.Drawing.Point(292, 330)
        Me.btnAceptar.Size = New System.Drawing.Size(84, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        Me.btnCancelar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnCancelar.DialogResult = DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(384, 330)
        Me.btnCancelar.Size = New System.Drawing.Size(84, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(480, 364)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TxtBuscar, Me.dgResultado, Me.btnAceptar, Me.btnCancelar})
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "Buscar"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Buscar"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Loads the rows of the reader, and closes it.
    ''' </summary>
    Public Sub Cargar_Datos(ByVal lector As IDataReader)
        Try
            datos.Load(lector)
        Finally
            lector.Close()
        End Try
        dgResultado.DataSource = datos.DefaultView
        dgResultado.Columns("CODIGO").Visible = False
        dgResultado.Columns("NUMCODIGO").HeaderText = "Código"
        dgResultado.Columns("DESCRIPCION").HeaderText = "Descripción"
        dgResultado.Columns("DESCRIPCION").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Filtrar()
    End Sub

    ''' <summary>
    ''' A condition that the rows must also meet, as BuscarCuenta's callers give it: "  and
    ''' asentable = 1" keeps the accounts that take entries.
    ''' </summary>
    Public Sub CargarConoSinAsentables(ByVal condicion As String)
        Me.condicion = condicion
        Filtrar()
    End Sub

    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim resultado As New parametros
            If dgResultado.CurrentRow IsNot Nothing Then
                Dim fila As DataRowView = CType(dgResultado.CurrentRow.DataBoundItem, DataRowView)
                resultado.CodBuscar = fila("CODIGO") & ""
                resultado.NumBuscar = fila("NUMCODIGO") & ""
                resultado.DescripcionBuscar = fila("DESCRIPCION") & ""
                resultado.CodBuscarCuenta = Val(resultado.CodBuscar)
                resultado.NumBuscarCuenta = Val(resultado.NumBuscar)
            End If
            Return resultado
        End Get
    End Property

    Private Sub Filtrar()
        If datos.Columns.Count = 0 Then Exit Sub
        Dim texto As String = TxtBuscar.Text.Trim.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
        Dim filtro As String = "1 = 1" & condicion
        If texto <> "" Then filtro = filtro & " AND (CONVERT(NUMCODIGO, 'System.String') LIKE '%" & texto & "%' OR DESCRIPCION LIKE '%" & texto & "%')"
        datos.DefaultView.RowFilter = filtro
    End Sub

    Private Sub TxtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBuscar.TextChanged
        Filtrar()
    End Sub

    Private Sub Buscar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Aceptar()
        ElseIf e.KeyCode = Keys.Down AndAlso TxtBuscar.Focused Then
            dgResultado.Focus()
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click, dgResultado.DoubleClick
        Aceptar()
    End Sub

    Private Sub Aceptar()
        If dgResultado.CurrentRow Is Nothing Then Exit Sub
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
