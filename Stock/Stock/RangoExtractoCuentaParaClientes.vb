Namespace Stock
''' <summary>
''' The account statement of the customers of a range (Desde and Hasta, their numbers), which the
''' sales and debit screens open on their customer (both ends the same, validated before it shows):
''' Mostrar lists each instalment of their credit sales (FACTURACOBRAR) with its amount, what was
''' paid of it and what is owed, the oldest first, and the total owed.
''' </summary>
Public Class RangoExtractoCuentaParaClientes
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents dgDatos As System.Windows.Forms.DataGridView

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.dgDatos = New System.Windows.Forms.DataGridView
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(24, 70)
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.Text = "Desde Cliente"
        Me.TextBox1.Location = New System.Drawing.Point(120, 68)
        Me.TextBox1.Size = New System.Drawing.Size(90, 20)
        Me.TextBox1.TabIndex = 0
        Me.Label3.Location = New System.Drawing.Point(220, 70)
        Me.Label3.Size = New System.Drawing.Size(300, 20)
        Me.Label2.Location = New System.Drawing.Point(24, 96)
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.Text = "Hasta Cliente"
        Me.TextBox2.Location = New System.Drawing.Point(120, 94)
        Me.TextBox2.Size = New System.Drawing.Size(90, 20)
        Me.TextBox2.TabIndex = 1
        Me.Label4.Location = New System.Drawing.Point(220, 96)
        Me.Label4.Size = New System.Drawing.Size(300, 20)
        Me.cmdMostrar.Location = New System.Drawing.Point(540, 92)
        Me.cmdMostrar.Size = New System.Drawing.Size(84, 24)
        Me.cmdMostrar.TabIndex = 2
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.dgDatos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.dgDatos.AllowUserToAddRows = False
        Me.dgDatos.AllowUserToDeleteRows = False
        Me.dgDatos.ReadOnly = True
        Me.dgDatos.RowHeadersVisible = False
        Me.dgDatos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgDatos.Location = New System.Drawing.Point(24, 126)
        Me.dgDatos.Size = New System.Drawing.Size(752, 300)
        Me.dgDatos.TabIndex = 3
        Me.Label5.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Label5.Location = New System.Drawing.Point(476, 432)
        Me.Label5.Size = New System.Drawing.Size(300, 20)
        Me.Label5.TextAlign = ContentAlignment.MiddleRight
        Me.ClientSize = New System.Drawing.Size(800, 460)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox1, Me.Label3, Me.Label2, Me.TextBox2, Me.Label4, Me.cmdMostrar, Me.dgDatos, Me.Label5})
        Me.Text = "Extracto de Cuenta de Clientes"
        Me.ResumeLayout(False)
    End Sub

    Public Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label3, "NUMCLIENTE", "CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", EmpCodigo))
    End Sub

    Public Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMCLIENTE", "CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", EmpCodigo))
    End Sub

    ''' <summary>Desde may not pass Hasta; an empty end leaves the range open on that side.</summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim mensajeRango As String = funcion.validacion_rango_informe(TextBox1, TextBox2)
        If mensajeRango <> "0" Then
            Mensaje(mensajeRango)
            TextBox1.Focus()
            Exit Sub
        End If
        Dim datos As DataTable = SentTablas.Consulta.Tabla("SELECT RTRIM(C.NUMCLIENTE) AS Cliente, LTRIM(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS Nombre, " &
            "RTRIM(V.NUMVENTA) AS Factura, V.FECHAVENTA AS Fecha, FC.CODNUMEROCUOTA AS Cuota, FC.FECHAVCTO AS Vencimiento, FC.IMPORTECUOTA AS Importe, " &
            "FC.IMPORTECUOTA - FC.SALDOCUOTA AS Pagado, FC.SALDOCUOTA AS Saldo " &
            "FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON V.CODVENTA = FC.CODVENTA INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
            "WHERE V.CODEMPRESA = @EMPRESA AND (@DESDE = '' OR C.NUMCLIENTE >= @DESDE) AND (@HASTA = '' OR C.NUMCLIENTE <= @HASTA) " &
            "ORDER BY C.NUMCLIENTE, V.FECHAVENTA, V.NUMVENTA, FC.CODNUMEROCUOTA",
            "@EMPRESA", EmpCodigo, "@DESDE", TextBox1.Text.Trim, "@HASTA", TextBox2.Text.Trim)
        dgDatos.DataSource = datos
        Label5.Text = "Saldo: " & Format(Val(datos.Compute("SUM(Saldo)", "") & ""), "#,##0.##")
    End Sub
End Class
End Namespace
