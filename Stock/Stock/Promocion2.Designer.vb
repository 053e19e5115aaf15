Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Promocion2
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents txt_familiah As System.Windows.Forms.TextBox
    Friend WithEvents txt_familiad As System.Windows.Forms.TextBox
    Friend WithEvents txt_lineah As System.Windows.Forms.TextBox
    Friend WithEvents txt_linead As System.Windows.Forms.TextBox
    Friend WithEvents txt_rubroh As System.Windows.Forms.TextBox
    Friend WithEvents txt_rubrod As System.Windows.Forms.TextBox
    Friend WithEvents txt_prv As System.Windows.Forms.TextBox
    Friend WithEvents chk_inactivo As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_famh As System.Windows.Forms.Label
    Friend WithEvents lbl_famid As System.Windows.Forms.Label
    Friend WithEvents lbl_lineah As System.Windows.Forms.Label
    Friend WithEvents lbl_linead As System.Windows.Forms.Label
    Friend WithEvents lbl_rubroh As System.Windows.Forms.Label
    Friend WithEvents lbl_rubrod As System.Windows.Forms.Label
    Friend WithEvents txt_codprom As System.Windows.Forms.TextBox
    Friend WithEvents chk_normal As System.Windows.Forms.CheckBox

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_prv = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_familiah = New System.Windows.Forms.TextBox()
        Me.lbl_famh = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_familiad = New System.Windows.Forms.TextBox()
        Me.lbl_famid = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_lineah = New System.Windows.Forms.TextBox()
        Me.lbl_lineah = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_linead = New System.Windows.Forms.TextBox()
        Me.lbl_linead = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txt_rubroh = New System.Windows.Forms.TextBox()
        Me.lbl_rubroh = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_rubrod = New System.Windows.Forms.TextBox()
        Me.lbl_rubrod = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmdReporte = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.chk_inactivo = New System.Windows.Forms.CheckBox()
        Me.txt_codprom = New System.Windows.Forms.TextBox()
        Me.chk_normal = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Proveedor"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(256, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(232, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Label2"
        '
        'txt_prv
        '
        Me.txt_prv.Location = New System.Drawing.Point(136, 16)
        Me.txt_prv.Name = "txt_prv"
        Me.txt_prv.TabIndex = 2
        Me.txt_prv.Text = "TextBox1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_familiah)
        Me.GroupBox1.Controls.Add(Me.lbl_famh)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txt_familiad)
        Me.GroupBox1.Controls.Add(Me.lbl_famid)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 72)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Familia"
        '
        'txt_familiah
        '
        Me.txt_familiah.Location = New System.Drawing.Point(120, 40)
        Me.txt_familiah.Name = "txt_familiah"
        Me.txt_familiah.TabIndex = 8
        Me.txt_familiah.Text = "TextBox3"
        '
        'lbl_famh
        '
        Me.lbl_famh.Location = New System.Drawing.Point(240, 40)
        Me.lbl_famh.Name = "lbl_famh"
        Me.lbl_famh.Size = New System.Drawing.Size(232, 23)
        Me.lbl_famh.TabIndex = 7
        Me.lbl_famh.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Hasta Familia"
        '
        'txt_familiad
        '
        Me.txt_familiad.Location = New System.Drawing.Point(120, 16)
        Me.txt_familiad.Name = "txt_familiad"
        Me.txt_familiad.TabIndex = 5
        Me.txt_familiad.Text = "TextBox2"
        '
        'lbl_famid
        '
        Me.lbl_famid.Location = New System.Drawing.Point(240, 16)
        Me.lbl_famid.Name = "lbl_famid"
        Me.lbl_famid.Size = New System.Drawing.Size(232, 23)
        Me.lbl_famid.TabIndex = 4
        Me.lbl_famid.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Desde Familia"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_lineah)
        Me.GroupBox2.Controls.Add(Me.lbl_lineah)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txt_linead)
        Me.GroupBox2.Controls.Add(Me.lbl_linead)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(480, 72)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Linea"
        '
        'txt_lineah
        '
        Me.txt_lineah.Location = New System.Drawing.Point(120, 40)
        Me.txt_lineah.Name = "txt_lineah"
        Me.txt_lineah.TabIndex = 8
        Me.txt_lineah.Text = "TextBox3"
        '
        'lbl_lineah
        '
        Me.lbl_lineah.Location = New System.Drawing.Point(240, 40)
        Me.lbl_lineah.Name = "lbl_lineah"
        Me.lbl_lineah.Size = New System.Drawing.Size(232, 23)
        Me.lbl_lineah.TabIndex = 7
        Me.lbl_lineah.Text = "Label5"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Hasta Linea"
        '
        'txt_linead
        '
        Me.txt_linead.Location = New System.Drawing.Point(120, 16)
        Me.txt_linead.Name = "txt_linead"
        Me.txt_linead.TabIndex = 5
        Me.txt_linead.Text = "TextBox2"
        '
        'lbl_linead
        '
        Me.lbl_linead.Location = New System.Drawing.Point(240, 16)
        Me.lbl_linead.Name = "lbl_linead"
        Me.lbl_linead.Size = New System.Drawing.Size(232, 23)
        Me.lbl_linead.TabIndex = 4
        Me.lbl_linead.Text = "Label3"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Desde Linea"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt_rubroh)
        Me.GroupBox3.Controls.Add(Me.lbl_rubroh)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txt_rubrod)
        Me.GroupBox3.Controls.Add(Me.lbl_rubrod)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(480, 72)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Rubro"
        '
        'txt_rubroh
        '
        Me.txt_rubroh.Location = New System.Drawing.Point(120, 40)
        Me.txt_rubroh.Name = "txt_rubroh"
        Me.txt_rubroh.TabIndex = 8
        Me.txt_rubroh.Text = "TextBox3"
        '
        'lbl_rubroh
        '
        Me.lbl_rubroh.Location = New System.Drawing.Point(240, 40)
        Me.lbl_rubroh.Name = "lbl_rubroh"
        Me.lbl_rubroh.Size = New System.Drawing.Size(232, 23)
        Me.lbl_rubroh.TabIndex = 7
        Me.lbl_rubroh.Text = "Label5"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Hasta Rubro"
        '
        'txt_rubrod
        '
        Me.txt_rubrod.Location = New System.Drawing.Point(120, 16)
        Me.txt_rubrod.Name = "txt_rubrod"
        Me.txt_rubrod.TabIndex = 5
        Me.txt_rubrod.Text = "TextBox2"
        '
        'lbl_rubrod
        '
        Me.lbl_rubrod.Location = New System.Drawing.Point(240, 16)
        Me.lbl_rubrod.Name = "lbl_rubrod"
        Me.lbl_rubrod.Size = New System.Drawing.Size(232, 23)
        Me.lbl_rubrod.TabIndex = 4
        Me.lbl_rubrod.Text = "Label3"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Desde Rubro"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Fecha1)
        Me.GroupBox4.Controls.Add(Me.Fecha2)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 312)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(480, 56)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Fecha Validez Promocion"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Fecha1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(128, 24)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(88, 20)
        Me.Fecha1.TabIndex = 454
        Me.Fecha1.Text = "FECHA1"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Fecha2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(344, 24)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(88, 20)
        Me.Fecha2.TabIndex = 453
        Me.Fecha2.Text = "FECHA2"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(240, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Hasta Fecha"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Desde Fecha"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(24, 280)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.TabIndex = 11
        Me.Label20.Text = "Monto"
        '
        'cmdReporte
        '
        Me.cmdReporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReporte.BackColor = System.Drawing.Color.Transparent
        Me.cmdReporte.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReporte.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReporte.Location = New System.Drawing.Point(624, 112)
        Me.cmdReporte.Name = "cmdReporte"
        Me.cmdReporte.Size = New System.Drawing.Size(96, 23)
        Me.cmdReporte.TabIndex = 24
        Me.cmdReporte.Text = "&Reporte"
        Me.cmdReporte.Visible = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(528, 112)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 18
        Me.cmdEliminar.Text = "&Eliminar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelar.Location = New System.Drawing.Point(528, 88)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 17
        Me.cmdCancelar.Text = "&Cancelar"
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdModificar.Location = New System.Drawing.Point(528, 40)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(96, 23)
        Me.cmdModificar.TabIndex = 15
        Me.cmdModificar.Text = "&Modificar"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNuevo.Location = New System.Drawing.Point(528, 16)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
        Me.cmdNuevo.TabIndex = 14
        Me.cmdNuevo.Text = "&Nuevo"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGrabar.Location = New System.Drawing.Point(528, 64)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(96, 23)
        Me.cmdGrabar.TabIndex = 16
        Me.cmdGrabar.Text = "&Grabar"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuscar.Location = New System.Drawing.Point(528, 136)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(96, 23)
        Me.cmdBuscar.TabIndex = 23
        Me.cmdBuscar.Text = "&Buscar"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUltimo.Location = New System.Drawing.Point(624, 88)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(96, 23)
        Me.cmdUltimo.TabIndex = 22
        Me.cmdUltimo.Text = "&Ultimo"
        Me.cmdUltimo.Visible = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSiguiente.Location = New System.Drawing.Point(624, 64)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(96, 23)
        Me.cmdSiguiente.TabIndex = 21
        Me.cmdSiguiente.Text = "&Siguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAnterior.Location = New System.Drawing.Point(624, 40)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(96, 23)
        Me.cmdAnterior.TabIndex = 20
        Me.cmdAnterior.Text = "&Anterior"
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrimero.Location = New System.Drawing.Point(624, 16)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrimero.TabIndex = 19
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdPrimero.Visible = False
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(136, 280)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda2.TabIndex = 509
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = "1"
        '
        'chk_inactivo
        '
        Me.chk_inactivo.Location = New System.Drawing.Point(528, 176)
        Me.chk_inactivo.Name = "chk_inactivo"
        Me.chk_inactivo.Size = New System.Drawing.Size(144, 24)
        Me.chk_inactivo.TabIndex = 510
        Me.chk_inactivo.Text = "Inactivo"
        '
        'txt_codprom
        '
        Me.txt_codprom.Location = New System.Drawing.Point(728, 240)
        Me.txt_codprom.Name = "txt_codprom"
        Me.txt_codprom.Size = New System.Drawing.Size(56, 20)
        Me.txt_codprom.TabIndex = 511
        Me.txt_codprom.Text = "codprom"
        '
        'chk_normal
        '
        Me.chk_normal.Location = New System.Drawing.Point(528, 216)
        Me.chk_normal.Name = "chk_normal"
        Me.chk_normal.Size = New System.Drawing.Size(144, 24)
        Me.chk_normal.TabIndex = 512
        Me.chk_normal.Text = "Impresion Normal"
        '
        'Promocion2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(728, 377)
        Me.Controls.Add(Me.chk_normal)
        Me.Controls.Add(Me.txt_codprom)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.txt_prv)
        Me.Controls.Add(Me.chk_inactivo)
        Me.Controls.Add(Me.cmdReporte)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "Promocion2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Promocion2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
