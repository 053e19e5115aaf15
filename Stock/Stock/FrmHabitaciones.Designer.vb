Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmHabitaciones
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tlpPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlCabecera = New System.Windows.Forms.Panel()
        Me.tlpCabecera = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlTitulo = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.lblSubtitulo = New System.Windows.Forms.Label()
        Me.tlpContadores = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlEstandar = New System.Windows.Forms.Panel()
        Me.lblTituloEstandar = New System.Windows.Forms.Label()
        Me.lblCantidadLibreEstandar = New System.Windows.Forms.Label()
        Me.pnlMarcaEstandar = New System.Windows.Forms.Panel()
        Me.pnlSuite = New System.Windows.Forms.Panel()
        Me.lblTituloSuite = New System.Windows.Forms.Label()
        Me.lblCantidadLibreSuite = New System.Windows.Forms.Label()
        Me.pnlMarcaSuite = New System.Windows.Forms.Panel()
        Me.pnlLujo = New System.Windows.Forms.Panel()
        Me.lblTituloLujo = New System.Windows.Forms.Label()
        Me.lblCantidadLibreLujo = New System.Windows.Forms.Label()
        Me.pnlMarcaLujo = New System.Windows.Forms.Panel()
        Me.pnlLimpieza = New System.Windows.Forms.Panel()
        Me.lblTituloLimpieza = New System.Windows.Forms.Label()
        Me.lblCantidadLimpieza = New System.Windows.Forms.Label()
        Me.pnlMarcaLimpieza = New System.Windows.Forms.Panel()
        Me.pnlOcupadas = New System.Windows.Forms.Panel()
        Me.lblTituloOcupadas = New System.Windows.Forms.Label()
        Me.lblCantidadOcupadas = New System.Windows.Forms.Label()
        Me.pnlMarcaOcupadas = New System.Windows.Forms.Panel()
        Me.pnlTotal = New System.Windows.Forms.Panel()
        Me.lblTituloTotal = New System.Windows.Forms.Label()
        Me.lblCantidadTotal = New System.Windows.Forms.Label()
        Me.pnlMarcaTotal = New System.Windows.Forms.Panel()
        Me.pnlFiltros = New System.Windows.Forms.Panel()
        Me.flpFiltros = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnTodas = New System.Windows.Forms.Button()
        Me.btnLibres = New System.Windows.Forms.Button()
        Me.btnLimpieza = New System.Windows.Forms.Button()
        Me.btnOcupadas = New System.Windows.Forms.Button()
        Me.pnlContenido = New System.Windows.Forms.Panel()
        Me.flpHabitaciones = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlPie = New System.Windows.Forms.Panel()
        Me.tlpPie = New System.Windows.Forms.TableLayoutPanel()
        Me.flpLeyenda = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblLeyenda = New System.Windows.Forms.Label()
        Me.pnlColorLibreEstandar = New System.Windows.Forms.Panel()
        Me.lblLeyendaLibreEstandar = New System.Windows.Forms.Label()
        Me.pnlColorLibreSuite = New System.Windows.Forms.Panel()
        Me.lblLeyendaLibreSuite = New System.Windows.Forms.Label()
        Me.pnlColorLibreLujo = New System.Windows.Forms.Panel()
        Me.lblLeyendaLibreLujo = New System.Windows.Forms.Label()
        Me.pnlColorPendienteLimpieza = New System.Windows.Forms.Panel()
        Me.lblLeyendaPendienteLimpieza = New System.Windows.Forms.Label()
        Me.pnlColorLimpieza = New System.Windows.Forms.Panel()
        Me.lblLeyendaLimpieza = New System.Windows.Forms.Label()
        Me.pnlColorOcupada = New System.Windows.Forms.Panel()
        Me.lblLeyendaOcupada = New System.Windows.Forms.Label()
        Me.pnlEstadoActualizacion = New System.Windows.Forms.Panel()
        Me.lblActualizadoTexto = New System.Windows.Forms.Label()
        Me.lblUltimaActualizacion = New System.Windows.Forms.Label()
        Me.tmrTiempo = New System.Windows.Forms.Timer(Me.components)
        Me.tmrServidor = New System.Windows.Forms.Timer(Me.components)
        Me.tlpPrincipal.SuspendLayout()
        Me.pnlCabecera.SuspendLayout()
        Me.tlpCabecera.SuspendLayout()
        Me.pnlTitulo.SuspendLayout()
        Me.tlpContadores.SuspendLayout()
        Me.pnlEstandar.SuspendLayout()
        Me.pnlSuite.SuspendLayout()
        Me.pnlLujo.SuspendLayout()
        Me.pnlLimpieza.SuspendLayout()
        Me.pnlOcupadas.SuspendLayout()
        Me.pnlTotal.SuspendLayout()
        Me.pnlFiltros.SuspendLayout()
        Me.flpFiltros.SuspendLayout()
        Me.pnlContenido.SuspendLayout()
        Me.pnlPie.SuspendLayout()
        Me.tlpPie.SuspendLayout()
        Me.flpLeyenda.SuspendLayout()
        Me.pnlEstadoActualizacion.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpPrincipal
        '
        Me.tlpPrincipal.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tlpPrincipal.ColumnCount = 1
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.Controls.Add(Me.pnlCabecera, 0, 0)
        Me.tlpPrincipal.Controls.Add(Me.pnlFiltros, 0, 1)
        Me.tlpPrincipal.Controls.Add(Me.pnlContenido, 0, 2)
        Me.tlpPrincipal.Controls.Add(Me.pnlPie, 0, 3)
        Me.tlpPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPrincipal.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpPrincipal.Name = "tlpPrincipal"
        Me.tlpPrincipal.RowCount = 4
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.tlpPrincipal.Size = New System.Drawing.Size(1440, 900)
        Me.tlpPrincipal.TabIndex = 0
        '
        'pnlCabecera
        '
        Me.pnlCabecera.BackColor = System.Drawing.Color.White
        Me.pnlCabecera.Controls.Add(Me.tlpCabecera)
        Me.pnlCabecera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCabecera.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCabecera.Name = "pnlCabecera"
        Me.pnlCabecera.Padding = New System.Windows.Forms.Padding(24, 10, 24, 8)
        Me.pnlCabecera.TabIndex = 0
        '
        'tlpCabecera
        '
        Me.tlpCabecera.ColumnCount = 2
        Me.tlpCabecera.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.tlpCabecera.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 66.0!))
        Me.tlpCabecera.Controls.Add(Me.pnlTitulo, 0, 0)
        Me.tlpCabecera.Controls.Add(Me.tlpContadores, 1, 0)
        Me.tlpCabecera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCabecera.Name = "tlpCabecera"
        Me.tlpCabecera.RowCount = 1
        Me.tlpCabecera.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'pnlTitulo
        '
        Me.pnlTitulo.Controls.Add(Me.lblSubtitulo)
        Me.pnlTitulo.Controls.Add(Me.lblTitulo)
        Me.pnlTitulo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTitulo.Name = "pnlTitulo"
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.lblTitulo.Location = New System.Drawing.Point(4, 10)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Text = "Habitaciones"
        '
        'lblSubtitulo
        '
        Me.lblSubtitulo.AutoSize = True
        Me.lblSubtitulo.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.lblSubtitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(104, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(132, Byte), Integer))
        Me.lblSubtitulo.Location = New System.Drawing.Point(6, 54)
        Me.lblSubtitulo.Name = "lblSubtitulo"
        Me.lblSubtitulo.Text = "Control de habitaciones en tiempo real"
        '
        'tlpContadores
        '
        Me.tlpContadores.ColumnCount = 6
        Me.tlpContadores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpContadores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpContadores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpContadores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpContadores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tlpContadores.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66665!))
        Me.tlpContadores.Controls.Add(Me.pnlEstandar, 0, 0)
        Me.tlpContadores.Controls.Add(Me.pnlSuite, 1, 0)
        Me.tlpContadores.Controls.Add(Me.pnlLujo, 2, 0)
        Me.tlpContadores.Controls.Add(Me.pnlLimpieza, 3, 0)
        Me.tlpContadores.Controls.Add(Me.pnlOcupadas, 4, 0)
        Me.tlpContadores.Controls.Add(Me.pnlTotal, 5, 0)
        Me.tlpContadores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpContadores.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpContadores.RowCount = 1
        Me.tlpContadores.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'pnlEstandar
        '
        Me.pnlEstandar.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlEstandar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlEstandar.Controls.Add(Me.lblCantidadLibreEstandar)
        Me.pnlEstandar.Controls.Add(Me.lblTituloEstandar)
        Me.pnlEstandar.Controls.Add(Me.pnlMarcaEstandar)
        Me.pnlEstandar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEstandar.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlEstandar.Padding = New System.Windows.Forms.Padding(10, 6, 10, 5)
        '
        'pnlMarcaEstandar
        '
        Me.pnlMarcaEstandar.BackColor = System.Drawing.Color.FromArgb(CType(CType(56, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.pnlMarcaEstandar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMarcaEstandar.Height = 4
        '
        'lblTituloEstandar
        '
        Me.lblTituloEstandar.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloEstandar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloEstandar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblTituloEstandar.Height = 24
        Me.lblTituloEstandar.Text = "Estándar"
        Me.lblTituloEstandar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCantidadLibreEstandar
        '
        Me.lblCantidadLibreEstandar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantidadLibreEstandar.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadLibreEstandar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.lblCantidadLibreEstandar.Text = "0"
        Me.lblCantidadLibreEstandar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSuite
        '
        Me.pnlSuite.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlSuite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSuite.Controls.Add(Me.lblCantidadLibreSuite)
        Me.pnlSuite.Controls.Add(Me.lblTituloSuite)
        Me.pnlSuite.Controls.Add(Me.pnlMarcaSuite)
        Me.pnlSuite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSuite.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlSuite.Padding = New System.Windows.Forms.Padding(10, 6, 10, 5)
        '
        'pnlMarcaSuite
        '
        Me.pnlMarcaSuite.BackColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.pnlMarcaSuite.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMarcaSuite.Height = 4
        '
        'lblTituloSuite
        '
        Me.lblTituloSuite.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloSuite.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloSuite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblTituloSuite.Height = 24
        Me.lblTituloSuite.Text = "Suite"
        Me.lblTituloSuite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCantidadLibreSuite
        '
        Me.lblCantidadLibreSuite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantidadLibreSuite.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadLibreSuite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lblCantidadLibreSuite.Text = "0"
        Me.lblCantidadLibreSuite.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLujo
        '
        Me.pnlLujo.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pnlLujo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLujo.Controls.Add(Me.lblCantidadLibreLujo)
        Me.pnlLujo.Controls.Add(Me.lblTituloLujo)
        Me.pnlLujo.Controls.Add(Me.pnlMarcaLujo)
        Me.pnlLujo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLujo.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlLujo.Padding = New System.Windows.Forms.Padding(10, 6, 10, 5)
        '
        'pnlMarcaLujo
        '
        Me.pnlMarcaLujo.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.pnlMarcaLujo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMarcaLujo.Height = 4
        '
        'lblTituloLujo
        '
        Me.lblTituloLujo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloLujo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloLujo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblTituloLujo.Height = 24
        Me.lblTituloLujo.Text = "Lujo"
        Me.lblTituloLujo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCantidadLibreLujo
        '
        Me.lblCantidadLibreLujo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantidadLibreLujo.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadLibreLujo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(68, Byte), Integer), CType(CType(145, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.lblCantidadLibreLujo.Text = "0"
        Me.lblCantidadLibreLujo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLimpieza
        '
        Me.pnlLimpieza.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlLimpieza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLimpieza.Controls.Add(Me.lblCantidadLimpieza)
        Me.pnlLimpieza.Controls.Add(Me.lblTituloLimpieza)
        Me.pnlLimpieza.Controls.Add(Me.pnlMarcaLimpieza)
        Me.pnlLimpieza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLimpieza.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlLimpieza.Padding = New System.Windows.Forms.Padding(10, 6, 10, 5)
        '
        'pnlMarcaLimpieza
        '
        Me.pnlMarcaLimpieza.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.pnlMarcaLimpieza.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMarcaLimpieza.Height = 4
        '
        'lblTituloLimpieza
        '
        Me.lblTituloLimpieza.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloLimpieza.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloLimpieza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblTituloLimpieza.Height = 24
        Me.lblTituloLimpieza.Text = "Limpieza"
        Me.lblTituloLimpieza.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCantidadLimpieza
        '
        Me.lblCantidadLimpieza.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantidadLimpieza.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadLimpieza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.lblCantidadLimpieza.Text = "0"
        Me.lblCantidadLimpieza.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlOcupadas
        '
        Me.pnlOcupadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pnlOcupadas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOcupadas.Controls.Add(Me.lblCantidadOcupadas)
        Me.pnlOcupadas.Controls.Add(Me.lblTituloOcupadas)
        Me.pnlOcupadas.Controls.Add(Me.pnlMarcaOcupadas)
        Me.pnlOcupadas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOcupadas.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlOcupadas.Padding = New System.Windows.Forms.Padding(10, 6, 10, 5)
        '
        'pnlMarcaOcupadas
        '
        Me.pnlMarcaOcupadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlMarcaOcupadas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMarcaOcupadas.Height = 4
        '
        'lblTituloOcupadas
        '
        Me.lblTituloOcupadas.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloOcupadas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloOcupadas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblTituloOcupadas.Height = 24
        Me.lblTituloOcupadas.Text = "Ocupada"
        Me.lblTituloOcupadas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCantidadOcupadas
        '
        Me.lblCantidadOcupadas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantidadOcupadas.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadOcupadas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.lblCantidadOcupadas.Text = "0"
        Me.lblCantidadOcupadas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTotal
        '
        Me.pnlTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.pnlTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTotal.Controls.Add(Me.lblCantidadTotal)
        Me.pnlTotal.Controls.Add(Me.lblTituloTotal)
        Me.pnlTotal.Controls.Add(Me.pnlMarcaTotal)
        Me.pnlTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotal.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlTotal.Padding = New System.Windows.Forms.Padding(10, 6, 10, 5)
        '
        'pnlMarcaTotal
        '
        Me.pnlMarcaTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(82, Byte), Integer))
        Me.pnlMarcaTotal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMarcaTotal.Height = 4
        '
        'lblTituloTotal
        '
        Me.lblTituloTotal.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTituloTotal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblTituloTotal.Height = 24
        Me.lblTituloTotal.Text = "Total"
        Me.lblTituloTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCantidadTotal
        '
        Me.lblCantidadTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCantidadTotal.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblCantidadTotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(28, Byte), Integer), CType(CType(41, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.lblCantidadTotal.Text = "0"
        Me.lblCantidadTotal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFiltros
        '
        Me.pnlFiltros.BackColor = System.Drawing.Color.White
        Me.pnlFiltros.Controls.Add(Me.flpFiltros)
        Me.pnlFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFiltros.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFiltros.Padding = New System.Windows.Forms.Padding(24, 7, 24, 7)
        '
        'flpFiltros
        '
        Me.flpFiltros.Controls.Add(Me.btnTodas)
        Me.flpFiltros.Controls.Add(Me.btnLibres)
        Me.flpFiltros.Controls.Add(Me.btnLimpieza)
        Me.flpFiltros.Controls.Add(Me.btnOcupadas)
        Me.flpFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpFiltros.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        Me.flpFiltros.WrapContents = False
        '
        'btnTodas
        '
        Me.btnTodas.BackColor = System.Drawing.Color.FromArgb(CType(CType(29, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.btnTodas.FlatAppearance.BorderSize = 0
        Me.btnTodas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTodas.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnTodas.ForeColor = System.Drawing.Color.White
        Me.btnTodas.Margin = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.btnTodas.Size = New System.Drawing.Size(136, 38)
        Me.btnTodas.Text = "Todas"
        Me.btnTodas.UseVisualStyleBackColor = False
        '
        'btnLibres
        '
        Me.btnLibres.BackColor = System.Drawing.Color.White
        Me.btnLibres.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.btnLibres.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLibres.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnLibres.ForeColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.btnLibres.Margin = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.btnLibres.Size = New System.Drawing.Size(136, 38)
        Me.btnLibres.Text = "Libres"
        Me.btnLibres.UseVisualStyleBackColor = False
        '
        'btnLimpieza
        '
        Me.btnLimpieza.BackColor = System.Drawing.Color.White
        Me.btnLimpieza.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.btnLimpieza.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLimpieza.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnLimpieza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.btnLimpieza.Margin = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.btnLimpieza.Size = New System.Drawing.Size(136, 38)
        Me.btnLimpieza.Text = "Limpieza"
        Me.btnLimpieza.UseVisualStyleBackColor = False
        '
        'btnOcupadas
        '
        Me.btnOcupadas.BackColor = System.Drawing.Color.White
        Me.btnOcupadas.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.btnOcupadas.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOcupadas.Font = New System.Drawing.Font("Segoe UI", 9.5!, System.Drawing.FontStyle.Bold)
        Me.btnOcupadas.ForeColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(61, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.btnOcupadas.Margin = New System.Windows.Forms.Padding(0)
        Me.btnOcupadas.Size = New System.Drawing.Size(136, 38)
        Me.btnOcupadas.Text = "Ocupadas"
        Me.btnOcupadas.UseVisualStyleBackColor = False
        '
        'pnlContenido
        '
        Me.pnlContenido.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.pnlContenido.Controls.Add(Me.flpHabitaciones)
        Me.pnlContenido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContenido.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlContenido.Padding = New System.Windows.Forms.Padding(18, 10, 18, 8)
        '
        'flpHabitaciones
        '
        Me.flpHabitaciones.AutoScroll = True
        Me.flpHabitaciones.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.flpHabitaciones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpHabitaciones.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        Me.flpHabitaciones.Margin = New System.Windows.Forms.Padding(0)
        Me.flpHabitaciones.Name = "flpHabitaciones"
        Me.flpHabitaciones.Padding = New System.Windows.Forms.Padding(4)
        Me.flpHabitaciones.WrapContents = True
        '
        'pnlPie
        '
        Me.pnlPie.BackColor = System.Drawing.Color.White
        Me.pnlPie.Controls.Add(Me.tlpPie)
        Me.pnlPie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPie.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPie.Padding = New System.Windows.Forms.Padding(20, 4, 20, 4)
        '
        'tlpPie
        '
        Me.tlpPie.ColumnCount = 2
        Me.tlpPie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 82.0!))
        Me.tlpPie.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 18.0!))
        Me.tlpPie.Controls.Add(Me.flpLeyenda, 0, 0)
        Me.tlpPie.Controls.Add(Me.pnlEstadoActualizacion, 1, 0)
        Me.tlpPie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPie.RowCount = 1
        Me.tlpPie.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'flpLeyenda
        '
        Me.flpLeyenda.Controls.Add(Me.lblLeyenda)
        Me.flpLeyenda.Controls.Add(Me.pnlColorLibreEstandar)
        Me.flpLeyenda.Controls.Add(Me.lblLeyendaLibreEstandar)
        Me.flpLeyenda.Controls.Add(Me.pnlColorLibreSuite)
        Me.flpLeyenda.Controls.Add(Me.lblLeyendaLibreSuite)
        Me.flpLeyenda.Controls.Add(Me.pnlColorLibreLujo)
        Me.flpLeyenda.Controls.Add(Me.lblLeyendaLibreLujo)
        Me.flpLeyenda.Controls.Add(Me.pnlColorPendienteLimpieza)
        Me.flpLeyenda.Controls.Add(Me.lblLeyendaPendienteLimpieza)
        Me.flpLeyenda.Controls.Add(Me.pnlColorLimpieza)
        Me.flpLeyenda.Controls.Add(Me.lblLeyendaLimpieza)
        Me.flpLeyenda.Controls.Add(Me.pnlColorOcupada)
        Me.flpLeyenda.Controls.Add(Me.lblLeyendaOcupada)
        Me.flpLeyenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpLeyenda.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        Me.flpLeyenda.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.flpLeyenda.WrapContents = False
        '
        'lblLeyenda
        '
        Me.lblLeyenda.AutoSize = True
        Me.lblLeyenda.Font = New System.Drawing.Font("Segoe UI", 8.8!, System.Drawing.FontStyle.Bold)
        Me.lblLeyenda.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyenda.Margin = New System.Windows.Forms.Padding(0, 4, 12, 0)
        Me.lblLeyenda.Text = "Estados:"
        '
        'pnlColorLibreEstandar
        '
        Me.pnlColorLibreEstandar.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.pnlColorLibreEstandar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlColorLibreEstandar.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.pnlColorLibreEstandar.Size = New System.Drawing.Size(20, 20)
        '
        'lblLeyendaLibreEstandar
        '
        Me.lblLeyendaLibreEstandar.AutoSize = True
        Me.lblLeyendaLibreEstandar.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblLeyendaLibreEstandar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyendaLibreEstandar.Margin = New System.Windows.Forms.Padding(0, 4, 16, 0)
        Me.lblLeyendaLibreEstandar.Text = "Libre Estándar"
        '
        'pnlColorLibreSuite
        '
        Me.pnlColorLibreSuite.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.pnlColorLibreSuite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlColorLibreSuite.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.pnlColorLibreSuite.Size = New System.Drawing.Size(20, 20)
        '
        'lblLeyendaLibreSuite
        '
        Me.lblLeyendaLibreSuite.AutoSize = True
        Me.lblLeyendaLibreSuite.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblLeyendaLibreSuite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyendaLibreSuite.Margin = New System.Windows.Forms.Padding(0, 4, 16, 0)
        Me.lblLeyendaLibreSuite.Text = "Libre Suite"
        '
        'pnlColorLibreLujo
        '
        Me.pnlColorLibreLujo.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.pnlColorLibreLujo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlColorLibreLujo.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.pnlColorLibreLujo.Size = New System.Drawing.Size(20, 20)
        '
        'lblLeyendaLibreLujo
        '
        Me.lblLeyendaLibreLujo.AutoSize = True
        Me.lblLeyendaLibreLujo.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblLeyendaLibreLujo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyendaLibreLujo.Margin = New System.Windows.Forms.Padding(0, 4, 16, 0)
        Me.lblLeyendaLibreLujo.Text = "Libre Lujo"
        '
        'pnlColorPendienteLimpieza
        '
        Me.pnlColorPendienteLimpieza.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.pnlColorPendienteLimpieza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlColorPendienteLimpieza.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.pnlColorPendienteLimpieza.Size = New System.Drawing.Size(20, 20)
        '
        'lblLeyendaPendienteLimpieza
        '
        Me.lblLeyendaPendienteLimpieza.AutoSize = True
        Me.lblLeyendaPendienteLimpieza.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblLeyendaPendienteLimpieza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyendaPendienteLimpieza.Margin = New System.Windows.Forms.Padding(0, 4, 16, 0)
        Me.lblLeyendaPendienteLimpieza.Text = "Pendiente de limpieza"
        '
        'pnlColorLimpieza
        '
        Me.pnlColorLimpieza.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.pnlColorLimpieza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlColorLimpieza.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.pnlColorLimpieza.Size = New System.Drawing.Size(20, 20)
        '
        'lblLeyendaLimpieza
        '
        Me.lblLeyendaLimpieza.AutoSize = True
        Me.lblLeyendaLimpieza.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblLeyendaLimpieza.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyendaLimpieza.Margin = New System.Windows.Forms.Padding(0, 4, 16, 0)
        Me.lblLeyendaLimpieza.Text = "Limpieza"
        '
        'pnlColorOcupada
        '
        Me.pnlColorOcupada.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(75, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.pnlColorOcupada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlColorOcupada.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.pnlColorOcupada.Size = New System.Drawing.Size(20, 20)
        '
        'lblLeyendaOcupada
        '
        Me.lblLeyendaOcupada.AutoSize = True
        Me.lblLeyendaOcupada.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblLeyendaOcupada.ForeColor = System.Drawing.Color.FromArgb(CType(CType(69, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblLeyendaOcupada.Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.lblLeyendaOcupada.Text = "Ocupada"
        '
        'pnlEstadoActualizacion
        '
        Me.pnlEstadoActualizacion.Controls.Add(Me.lblUltimaActualizacion)
        Me.pnlEstadoActualizacion.Controls.Add(Me.lblActualizadoTexto)
        Me.pnlEstadoActualizacion.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'lblActualizadoTexto
        '
        Me.lblActualizadoTexto.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblActualizadoTexto.AutoSize = True
        Me.lblActualizadoTexto.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblActualizadoTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(112, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(135, Byte), Integer))
        Me.lblActualizadoTexto.Location = New System.Drawing.Point(100, 12)
        Me.lblActualizadoTexto.Text = "Actualizado:"
        '
        'lblUltimaActualizacion
        '
        Me.lblUltimaActualizacion.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblUltimaActualizacion.Font = New System.Drawing.Font("Segoe UI", 8.8!)
        Me.lblUltimaActualizacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(88, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(111, Byte), Integer))
        Me.lblUltimaActualizacion.Location = New System.Drawing.Point(180, 9)
        Me.lblUltimaActualizacion.Size = New System.Drawing.Size(180, 22)
        Me.lblUltimaActualizacion.Text = "--/--/---- --:--"
        Me.lblUltimaActualizacion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tmrTiempo
        '
        Me.tmrTiempo.Interval = 1000
        '
        'tmrServidor
        '
        Me.tmrServidor.Interval = 5000
        '
        'FrmHabitaciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1440, 900)
        Me.Controls.Add(Me.tlpPrincipal)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1180, 720)
        Me.Name = "FrmHabitaciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Habitaciones"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlpPrincipal.ResumeLayout(False)
        Me.pnlCabecera.ResumeLayout(False)
        Me.tlpCabecera.ResumeLayout(False)
        Me.pnlTitulo.ResumeLayout(False)
        Me.pnlTitulo.PerformLayout()
        Me.tlpContadores.ResumeLayout(False)
        Me.pnlEstandar.ResumeLayout(False)
        Me.pnlSuite.ResumeLayout(False)
        Me.pnlLujo.ResumeLayout(False)
        Me.pnlLimpieza.ResumeLayout(False)
        Me.pnlOcupadas.ResumeLayout(False)
        Me.pnlTotal.ResumeLayout(False)
        Me.pnlFiltros.ResumeLayout(False)
        Me.flpFiltros.ResumeLayout(False)
        Me.pnlContenido.ResumeLayout(False)
        Me.pnlPie.ResumeLayout(False)
        Me.tlpPie.ResumeLayout(False)
        Me.flpLeyenda.ResumeLayout(False)
        Me.flpLeyenda.PerformLayout()
        Me.pnlEstadoActualizacion.ResumeLayout(False)
        Me.pnlEstadoActualizacion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpPrincipal As TableLayoutPanel
    Friend WithEvents pnlCabecera As Panel
    Friend WithEvents tlpCabecera As TableLayoutPanel
    Friend WithEvents pnlTitulo As Panel
    Friend WithEvents lblTitulo As Label
    Friend WithEvents lblSubtitulo As Label
    Friend WithEvents tlpContadores As TableLayoutPanel
    Friend WithEvents pnlEstandar As Panel
    Friend WithEvents lblTituloEstandar As Label
    Friend WithEvents lblCantidadLibreEstandar As Label
    Friend WithEvents pnlMarcaEstandar As Panel
    Friend WithEvents pnlSuite As Panel
    Friend WithEvents lblTituloSuite As Label
    Friend WithEvents lblCantidadLibreSuite As Label
    Friend WithEvents pnlMarcaSuite As Panel
    Friend WithEvents pnlLujo As Panel
    Friend WithEvents lblTituloLujo As Label
    Friend WithEvents lblCantidadLibreLujo As Label
    Friend WithEvents pnlMarcaLujo As Panel
    Friend WithEvents pnlLimpieza As Panel
    Friend WithEvents lblTituloLimpieza As Label
    Friend WithEvents lblCantidadLimpieza As Label
    Friend WithEvents pnlMarcaLimpieza As Panel
    Friend WithEvents pnlOcupadas As Panel
    Friend WithEvents lblTituloOcupadas As Label
    Friend WithEvents lblCantidadOcupadas As Label
    Friend WithEvents pnlMarcaOcupadas As Panel
    Friend WithEvents pnlTotal As Panel
    Friend WithEvents lblTituloTotal As Label
    Friend WithEvents lblCantidadTotal As Label
    Friend WithEvents pnlMarcaTotal As Panel
    Friend WithEvents pnlFiltros As Panel
    Friend WithEvents flpFiltros As FlowLayoutPanel
    Friend WithEvents btnTodas As Button
    Friend WithEvents btnLibres As Button
    Friend WithEvents btnLimpieza As Button
    Friend WithEvents btnOcupadas As Button
    Friend WithEvents pnlContenido As Panel
    Friend WithEvents flpHabitaciones As FlowLayoutPanel
    Friend WithEvents pnlPie As Panel
    Friend WithEvents tlpPie As TableLayoutPanel
    Friend WithEvents flpLeyenda As FlowLayoutPanel
    Friend WithEvents lblLeyenda As Label
    Friend WithEvents pnlColorLibreEstandar As Panel
    Friend WithEvents lblLeyendaLibreEstandar As Label
    Friend WithEvents pnlColorLibreSuite As Panel
    Friend WithEvents lblLeyendaLibreSuite As Label
    Friend WithEvents pnlColorLibreLujo As Panel
    Friend WithEvents lblLeyendaLibreLujo As Label
    Friend WithEvents pnlColorPendienteLimpieza As Panel
    Friend WithEvents lblLeyendaPendienteLimpieza As Label
    Friend WithEvents pnlColorLimpieza As Panel
    Friend WithEvents lblLeyendaLimpieza As Label
    Friend WithEvents pnlColorOcupada As Panel
    Friend WithEvents lblLeyendaOcupada As Label
    Friend WithEvents pnlEstadoActualizacion As Panel
    Friend WithEvents lblActualizadoTexto As Label
    Friend WithEvents lblUltimaActualizacion As Label
    Friend WithEvents tmrTiempo As Timer
    Friend WithEvents tmrServidor As Timer
End Class
End Namespace
