Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrdenfabricacion222
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrdenfabricacion222))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.cmdPrimero = New System.Windows.Forms.Button
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdUltimo = New System.Windows.Forms.Button
        Me.cmdSiguiente = New System.Windows.Forms.Button
        Me.cmdAnterior = New System.Windows.Forms.Button
        Me.Volcar2 = New System.Windows.Forms.PictureBox
        Me.Borrar2 = New System.Windows.Forms.PictureBox
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.Borrar1 = New System.Windows.Forms.PictureBox
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.cmdVistaPrevia = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TextBox39 = New System.Windows.Forms.TextBox
        Me.TextBox38 = New System.Windows.Forms.TextBox
        Me.TextBox37 = New System.Windows.Forms.TextBox
        Me.TextBox36 = New System.Windows.Forms.TextBox
        Me.TextBox35 = New System.Windows.Forms.TextBox
        Me.TextBox34 = New System.Windows.Forms.TextBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.TextBox32 = New System.Windows.Forms.TextBox
        Me.TextBox31 = New System.Windows.Forms.TextBox
        Me.TextBox30 = New System.Windows.Forms.TextBox
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda68 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda67 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda66 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label63 = New System.Windows.Forms.Label
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TxtMoneda65 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda64 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda63 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label62 = New System.Windows.Forms.Label
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TxtMoneda62 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda61 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda60 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label61 = New System.Windows.Forms.Label
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TxtMoneda59 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda58 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda57 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label60 = New System.Windows.Forms.Label
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.TxtMoneda56 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda55 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda54 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label59 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TxtMoneda53 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda52 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda51 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TxtMoneda50 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda49 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda48 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label57 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TxtMoneda47 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda46 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda45 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label56 = New System.Windows.Forms.Label
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TxtMoneda44 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda43 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda42 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label55 = New System.Windows.Forms.Label
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TxtMoneda41 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda40 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda39 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label54 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TxtMoneda38 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda37 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda36 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label53 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda33 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label52 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label51 = New System.Windows.Forms.Label
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label50 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label33 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.DataGrid2 = New System.Windows.Forms.DataGrid
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.Fecha1 = New Fecha.Fecha
        Me.TxtMoneda69 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda70 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda71 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda72 = New TxtMoneda.TxtMoneda(Me.components)
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(3, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(35, 35)
        Me.cmdNuevo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmdNuevo, "Crear un nuevo Comprobante")
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Image = CType(resources.GetObject("cmdPrimero.Image"), System.Drawing.Image)
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
        Me.cmdPrimero.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(35, 132)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.cmdBuscar.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(3, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.cmdCancelar.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 36)
        Me.cmdGrabar.TabIndex = 2
        Me.cmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(3, 36)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Image = CType(resources.GetObject("cmdUltimo.Image"), System.Drawing.Image)
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
        Me.cmdUltimo.UseVisualStyleBackColor = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Image = CType(resources.GetObject("cmdSiguiente.Image"), System.Drawing.Image)
        Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Image = CType(resources.GetObject("cmdAnterior.Image"), System.Drawing.Image)
        Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'Volcar2
        '
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Image = CType(resources.GetObject("Volcar2.Image"), System.Drawing.Image)
        Me.Volcar2.Location = New System.Drawing.Point(813, 268)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(32, 28)
        Me.Volcar2.TabIndex = 415
        Me.Volcar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        Me.Volcar2.Visible = False
        '
        'Borrar2
        '
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Image = CType(resources.GetObject("Borrar2.Image"), System.Drawing.Image)
        Me.Borrar2.Location = New System.Drawing.Point(812, 296)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(34, 30)
        Me.Borrar2.TabIndex = 417
        Me.Borrar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
        Me.Borrar2.Visible = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(0, 0)
        Me.TopLeftColor.TabIndex = 595
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Location = New System.Drawing.Point(0, 0)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(0, 0)
        Me.BottomRightColor.TabIndex = 596
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(772, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 171)
        Me.Panel2.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(492, 593)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(168, 23)
        Me.Label18.TabIndex = 463
        Me.Label18.Text = "Total"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label18.Visible = False
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda12.Location = New System.Drawing.Point(680, 581)
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(147, 20)
        Me.TxtMoneda12.TabIndex = 459
        Me.TxtMoneda12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        Me.TxtMoneda12.Visible = False
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.Location = New System.Drawing.Point(610, 99)
        Me.TextBox6.MaxLength = 5
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(104, 20)
        Me.TextBox6.TabIndex = 8
        Me.TextBox6.Text = "TEXTBOX6"
        Me.TextBox6.Visible = False
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(16, 296)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(183, 20)
        Me.TxtMoneda2.TabIndex = 478
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(-10, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(16, 344)
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.Size = New System.Drawing.Size(183, 20)
        Me.TxtMoneda18.TabIndex = 466
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(-23, 54)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(134, 23)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "Tipo de Prenda"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(240, 57)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(297, 23)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(677, 132)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda6.TabIndex = 13
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        Me.TxtMoneda6.Visible = False
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(74, 368)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(183, 20)
        Me.TxtMoneda4.TabIndex = 12
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'Volcar1
        '
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(812, 269)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(34, 29)
        Me.Volcar1.TabIndex = 414
        Me.Volcar1.TabStop = False
        Me.Volcar1.Visible = False
        '
        'Borrar1
        '
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Image = CType(resources.GetObject("Borrar1.Image"), System.Drawing.Image)
        Me.Borrar1.Location = New System.Drawing.Point(811, 298)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(34, 30)
        Me.Borrar1.TabIndex = 416
        Me.Borrar1.TabStop = False
        Me.Borrar1.Visible = False
        '
        'dgDetalle
        '
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetalle.CaptionBackColor = System.Drawing.Color.RoyalBlue
        Me.dgDetalle.CaptionText = "Detalle"
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(2, 62)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(783, 105)
        Me.dgDetalle.TabIndex = 15
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(16, 272)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(183, 20)
        Me.txtFocus.TabIndex = 407
        Me.txtFocus.Text = "txtFocus"
        Me.txtFocus.Visible = False
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(16, 320)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(183, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(-37, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(148, 23)
        Me.Label6.TabIndex = 495
        Me.Label6.Text = "Modelo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(242, 107)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(448, 23)
        Me.Label7.TabIndex = 496
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label7.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(-14, 133)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 30)
        Me.Label9.TabIndex = 498
        Me.Label9.Text = "Cantidad de Prendas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Solicitadas"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(441, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(328, 23)
        Me.Label12.TabIndex = 594
        Me.Label12.Text = "Usuario"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(580, 516)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 499
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'TextBox7
        '
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(133, 57)
        Me.TextBox7.MaxLength = 5
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(104, 20)
        Me.TextBox7.TabIndex = 7
        Me.TextBox7.Text = "TEXTBOX7"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(75, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 597
        Me.Label1.Text = "Tejido"
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Location = New System.Drawing.Point(133, 84)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(103, 20)
        Me.TextBox2.TabIndex = 598
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(240, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 599
        Me.Label2.Text = "Label2"
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(-46, 163)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(160, 20)
        Me.Label82.TabIndex = 601
        Me.Label82.Text = "Observaciones"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(132, 31)
        Me.TextBox1.MaxLength = 7
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(105, 20)
        Me.TextBox1.TabIndex = 602
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(71, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 23)
        Me.Label3.TabIndex = 603
        Me.Label3.Text = "O.F"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(133, 110)
        Me.TextBox3.MaxLength = 50
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(104, 20)
        Me.TextBox3.TabIndex = 612
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(134, 137)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda1.TabIndex = 613
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = ""
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(135, 163)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(384, 20)
        Me.TextBox4.TabIndex = 614
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'TextBox8
        '
        Me.TextBox8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox8.Location = New System.Drawing.Point(706, 43)
        Me.TextBox8.MaxLength = 50
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(65, 20)
        Me.TextBox8.TabIndex = 616
        Me.TextBox8.Text = "TEXTBOX8"
        Me.TextBox8.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(242, 137)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 23)
        Me.Label13.TabIndex = 617
        Me.Label13.Text = "Prom. Utilizacion"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(465, 140)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(62, 23)
        Me.Label16.TabIndex = 619
        Me.Label16.Text = "Curva Talle"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox11
        '
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(524, 140)
        Me.TextBox11.MaxLength = 7
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(105, 20)
        Me.TextBox11.TabIndex = 620
        Me.TextBox11.Text = "TEXTBOX11"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(174, 277)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(448, 23)
        Me.Label17.TabIndex = 621
        Me.Label17.Text = "Label17"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Visible = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(522, 163)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(151, 23)
        Me.Label19.TabIndex = 622
        Me.Label19.Text = "Label19"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdVistaPrevia
        '
        Me.cmdVistaPrevia.BackColor = System.Drawing.Color.Transparent
        Me.cmdVistaPrevia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdVistaPrevia.Location = New System.Drawing.Point(19, 186)
        Me.cmdVistaPrevia.Name = "cmdVistaPrevia"
        Me.cmdVistaPrevia.Size = New System.Drawing.Size(104, 24)
        Me.cmdVistaPrevia.TabIndex = 623
        Me.cmdVistaPrevia.Text = "Cant. Curva Talle"
        Me.cmdVistaPrevia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVistaPrevia.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TxtMoneda23)
        Me.Panel1.Controls.Add(Me.TxtMoneda22)
        Me.Panel1.Controls.Add(Me.TxtMoneda21)
        Me.Panel1.Controls.Add(Me.TxtMoneda20)
        Me.Panel1.Controls.Add(Me.TxtMoneda19)
        Me.Panel1.Controls.Add(Me.TxtMoneda17)
        Me.Panel1.Controls.Add(Me.TxtMoneda16)
        Me.Panel1.Controls.Add(Me.TxtMoneda14)
        Me.Panel1.Controls.Add(Me.TxtMoneda13)
        Me.Panel1.Controls.Add(Me.TxtMoneda11)
        Me.Panel1.Controls.Add(Me.TxtMoneda10)
        Me.Panel1.Controls.Add(Me.TxtMoneda9)
        Me.Panel1.Controls.Add(Me.TxtMoneda8)
        Me.Panel1.Controls.Add(Me.TxtMoneda7)
        Me.Panel1.Controls.Add(Me.TxtMoneda3)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.dgDetalle)
        Me.Panel1.Location = New System.Drawing.Point(20, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(791, 172)
        Me.Panel1.TabIndex = 624
        '
        'TxtMoneda23
        '
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(706, 40)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda23.TabIndex = 628
        Me.TxtMoneda23.Text = "TxtMoneda23"
        Me.TxtMoneda23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = ""
        '
        'TxtMoneda22
        '
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(617, 40)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda22.TabIndex = 627
        Me.TxtMoneda22.Text = "TxtMoneda22"
        Me.TxtMoneda22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = ""
        '
        'TxtMoneda21
        '
        Me.TxtMoneda21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda21.Location = New System.Drawing.Point(661, 40)
        Me.TxtMoneda21.Name = "TxtMoneda21"
        Me.TxtMoneda21.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda21.TabIndex = 626
        Me.TxtMoneda21.Text = "TxtMoneda21"
        Me.TxtMoneda21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda21.TxtMonedaBase = "0"
        Me.TxtMoneda21.TxtMonedaDecimales = ""
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(487, 40)
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda20.TabIndex = 625
        Me.TxtMoneda20.Text = "TxtMoneda20"
        Me.TxtMoneda20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = ""
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(573, 40)
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda19.TabIndex = 624
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = ""
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(530, 40)
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda17.TabIndex = 623
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = ""
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda16.Location = New System.Drawing.Point(444, 40)
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda16.TabIndex = 622
        Me.TxtMoneda16.Text = "TxtMoneda16"
        Me.TxtMoneda16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda16.TxtMonedaBase = "0"
        Me.TxtMoneda16.TxtMonedaDecimales = ""
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(401, 40)
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda14.TabIndex = 621
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = ""
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Location = New System.Drawing.Point(358, 40)
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda13.TabIndex = 620
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = ""
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Location = New System.Drawing.Point(315, 40)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda11.TabIndex = 619
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = ""
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Location = New System.Drawing.Point(272, 40)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda10.TabIndex = 618
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = ""
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(229, 40)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda9.TabIndex = 617
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = ""
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Location = New System.Drawing.Point(186, 40)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda8.TabIndex = 616
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = ""
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Location = New System.Drawing.Point(142, 40)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda7.TabIndex = 615
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = ""
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(99, 40)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(42, 20)
        Me.TxtMoneda3.TabIndex = 614
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = ""
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(3, 40)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(76, 23)
        Me.Label32.TabIndex = 512
        Me.Label32.Text = "Cantidad"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(704, 5)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(42, 23)
        Me.Label31.TabIndex = 511
        Me.Label31.Text = "Modelo"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(659, 6)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(42, 23)
        Me.Label30.TabIndex = 510
        Me.Label30.Text = "Modelo"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(615, 6)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(42, 23)
        Me.Label27.TabIndex = 509
        Me.Label27.Text = "Modelo"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(571, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(42, 23)
        Me.Label26.TabIndex = 508
        Me.Label26.Text = "Modelo"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(528, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 23)
        Me.Label25.TabIndex = 507
        Me.Label25.Text = "Modelo"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(485, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(42, 23)
        Me.Label24.TabIndex = 506
        Me.Label24.Text = "Modelo"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(442, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(42, 23)
        Me.Label23.TabIndex = 505
        Me.Label23.Text = "Modelo"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(399, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(42, 23)
        Me.Label22.TabIndex = 504
        Me.Label22.Text = "Modelo"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(356, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 23)
        Me.Label21.TabIndex = 503
        Me.Label21.Text = "Modelo"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(313, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(42, 23)
        Me.Label20.TabIndex = 502
        Me.Label20.Text = "Modelo"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(270, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 23)
        Me.Label15.TabIndex = 501
        Me.Label15.Text = "Modelo"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(227, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 23)
        Me.Label14.TabIndex = 500
        Me.Label14.Text = "Modelo"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(184, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 23)
        Me.Label11.TabIndex = 499
        Me.Label11.Text = "Modelo"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(140, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 23)
        Me.Label10.TabIndex = 498
        Me.Label10.Text = "Modelo"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(97, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 23)
        Me.Label8.TabIndex = 497
        Me.Label8.Text = "Modelo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 23)
        Me.Label5.TabIndex = 496
        Me.Label5.Text = "CurvaTalle"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(127, 186)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.TabIndex = 625
        Me.Button1.Text = "Colores Tela"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.TextBox39)
        Me.Panel3.Controls.Add(Me.TextBox38)
        Me.Panel3.Controls.Add(Me.TextBox37)
        Me.Panel3.Controls.Add(Me.TextBox36)
        Me.Panel3.Controls.Add(Me.TextBox35)
        Me.Panel3.Controls.Add(Me.TextBox34)
        Me.Panel3.Controls.Add(Me.TextBox33)
        Me.Panel3.Controls.Add(Me.TextBox32)
        Me.Panel3.Controls.Add(Me.TextBox31)
        Me.Panel3.Controls.Add(Me.TextBox30)
        Me.Panel3.Controls.Add(Me.TextBox29)
        Me.Panel3.Controls.Add(Me.TextBox28)
        Me.Panel3.Controls.Add(Me.TextBox27)
        Me.Panel3.Controls.Add(Me.TextBox26)
        Me.Panel3.Controls.Add(Me.TextBox25)
        Me.Panel3.Controls.Add(Me.TxtMoneda24)
        Me.Panel3.Controls.Add(Me.TxtMoneda68)
        Me.Panel3.Controls.Add(Me.TxtMoneda67)
        Me.Panel3.Controls.Add(Me.TxtMoneda66)
        Me.Panel3.Controls.Add(Me.Label63)
        Me.Panel3.Controls.Add(Me.TextBox23)
        Me.Panel3.Controls.Add(Me.TxtMoneda65)
        Me.Panel3.Controls.Add(Me.TxtMoneda64)
        Me.Panel3.Controls.Add(Me.TxtMoneda63)
        Me.Panel3.Controls.Add(Me.Label62)
        Me.Panel3.Controls.Add(Me.TextBox22)
        Me.Panel3.Controls.Add(Me.TxtMoneda62)
        Me.Panel3.Controls.Add(Me.TxtMoneda61)
        Me.Panel3.Controls.Add(Me.TxtMoneda60)
        Me.Panel3.Controls.Add(Me.Label61)
        Me.Panel3.Controls.Add(Me.TextBox21)
        Me.Panel3.Controls.Add(Me.TxtMoneda59)
        Me.Panel3.Controls.Add(Me.TxtMoneda58)
        Me.Panel3.Controls.Add(Me.TxtMoneda57)
        Me.Panel3.Controls.Add(Me.Label60)
        Me.Panel3.Controls.Add(Me.TextBox20)
        Me.Panel3.Controls.Add(Me.TxtMoneda56)
        Me.Panel3.Controls.Add(Me.TxtMoneda55)
        Me.Panel3.Controls.Add(Me.TxtMoneda54)
        Me.Panel3.Controls.Add(Me.Label59)
        Me.Panel3.Controls.Add(Me.TextBox19)
        Me.Panel3.Controls.Add(Me.TxtMoneda53)
        Me.Panel3.Controls.Add(Me.TxtMoneda52)
        Me.Panel3.Controls.Add(Me.TxtMoneda51)
        Me.Panel3.Controls.Add(Me.TextBox18)
        Me.Panel3.Controls.Add(Me.TxtMoneda50)
        Me.Panel3.Controls.Add(Me.TxtMoneda49)
        Me.Panel3.Controls.Add(Me.TxtMoneda48)
        Me.Panel3.Controls.Add(Me.Label57)
        Me.Panel3.Controls.Add(Me.TextBox17)
        Me.Panel3.Controls.Add(Me.TxtMoneda47)
        Me.Panel3.Controls.Add(Me.TxtMoneda46)
        Me.Panel3.Controls.Add(Me.TxtMoneda45)
        Me.Panel3.Controls.Add(Me.Label56)
        Me.Panel3.Controls.Add(Me.TextBox16)
        Me.Panel3.Controls.Add(Me.TxtMoneda44)
        Me.Panel3.Controls.Add(Me.TxtMoneda43)
        Me.Panel3.Controls.Add(Me.TxtMoneda42)
        Me.Panel3.Controls.Add(Me.Label55)
        Me.Panel3.Controls.Add(Me.TextBox15)
        Me.Panel3.Controls.Add(Me.TxtMoneda41)
        Me.Panel3.Controls.Add(Me.TxtMoneda40)
        Me.Panel3.Controls.Add(Me.TxtMoneda39)
        Me.Panel3.Controls.Add(Me.Label54)
        Me.Panel3.Controls.Add(Me.TextBox14)
        Me.Panel3.Controls.Add(Me.TxtMoneda38)
        Me.Panel3.Controls.Add(Me.TxtMoneda37)
        Me.Panel3.Controls.Add(Me.TxtMoneda36)
        Me.Panel3.Controls.Add(Me.Label53)
        Me.Panel3.Controls.Add(Me.TextBox13)
        Me.Panel3.Controls.Add(Me.TxtMoneda35)
        Me.Panel3.Controls.Add(Me.TxtMoneda34)
        Me.Panel3.Controls.Add(Me.TxtMoneda33)
        Me.Panel3.Controls.Add(Me.Label52)
        Me.Panel3.Controls.Add(Me.TextBox12)
        Me.Panel3.Controls.Add(Me.TxtMoneda32)
        Me.Panel3.Controls.Add(Me.TxtMoneda31)
        Me.Panel3.Controls.Add(Me.TxtMoneda30)
        Me.Panel3.Controls.Add(Me.Label51)
        Me.Panel3.Controls.Add(Me.TextBox10)
        Me.Panel3.Controls.Add(Me.TxtMoneda29)
        Me.Panel3.Controls.Add(Me.TxtMoneda28)
        Me.Panel3.Controls.Add(Me.TxtMoneda27)
        Me.Panel3.Controls.Add(Me.Label50)
        Me.Panel3.Controls.Add(Me.TextBox9)
        Me.Panel3.Controls.Add(Me.TxtMoneda26)
        Me.Panel3.Controls.Add(Me.TxtMoneda25)
        Me.Panel3.Controls.Add(Me.Label33)
        Me.Panel3.Controls.Add(Me.TextBox5)
        Me.Panel3.Controls.Add(Me.Label34)
        Me.Panel3.Controls.Add(Me.Label35)
        Me.Panel3.Controls.Add(Me.Label36)
        Me.Panel3.Controls.Add(Me.Label37)
        Me.Panel3.Controls.Add(Me.Label38)
        Me.Panel3.Controls.Add(Me.Label39)
        Me.Panel3.Controls.Add(Me.Label40)
        Me.Panel3.Controls.Add(Me.Label41)
        Me.Panel3.Controls.Add(Me.Label42)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.Label44)
        Me.Panel3.Controls.Add(Me.Label45)
        Me.Panel3.Controls.Add(Me.Label46)
        Me.Panel3.Controls.Add(Me.Label47)
        Me.Panel3.Controls.Add(Me.Label48)
        Me.Panel3.Controls.Add(Me.Label49)
        Me.Panel3.Controls.Add(Me.Label58)
        Me.Panel3.Location = New System.Drawing.Point(13, 213)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(791, 387)
        Me.Panel3.TabIndex = 626
        '
        'TextBox39
        '
        Me.TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox39.Location = New System.Drawing.Point(267, 349)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(165, 20)
        Me.TextBox39.TabIndex = 715
        Me.TextBox39.Text = "TEXTBOX39"
        '
        'TextBox38
        '
        Me.TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox38.Location = New System.Drawing.Point(267, 327)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(165, 20)
        Me.TextBox38.TabIndex = 714
        Me.TextBox38.Text = "TEXTBOX38"
        '
        'TextBox37
        '
        Me.TextBox37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox37.Location = New System.Drawing.Point(267, 307)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(165, 20)
        Me.TextBox37.TabIndex = 713
        Me.TextBox37.Text = "TEXTBOX37"
        '
        'TextBox36
        '
        Me.TextBox36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox36.Location = New System.Drawing.Point(268, 284)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(165, 20)
        Me.TextBox36.TabIndex = 712
        Me.TextBox36.Text = "TEXTBOX36"
        '
        'TextBox35
        '
        Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox35.Location = New System.Drawing.Point(268, 262)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(165, 20)
        Me.TextBox35.TabIndex = 711
        Me.TextBox35.Text = "TEXTBOX35"
        '
        'TextBox34
        '
        Me.TextBox34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox34.Location = New System.Drawing.Point(268, 241)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(165, 20)
        Me.TextBox34.TabIndex = 710
        Me.TextBox34.Text = "TEXTBOX34"
        '
        'TextBox33
        '
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox33.Location = New System.Drawing.Point(267, 218)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(165, 20)
        Me.TextBox33.TabIndex = 709
        Me.TextBox33.Text = "TEXTBOX33"
        '
        'TextBox32
        '
        Me.TextBox32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox32.Location = New System.Drawing.Point(268, 196)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(165, 20)
        Me.TextBox32.TabIndex = 708
        Me.TextBox32.Text = "TEXTBOX32"
        '
        'TextBox31
        '
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox31.Location = New System.Drawing.Point(267, 173)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(165, 20)
        Me.TextBox31.TabIndex = 707
        Me.TextBox31.Text = "TEXTBOX31"
        '
        'TextBox30
        '
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox30.Location = New System.Drawing.Point(268, 149)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(165, 20)
        Me.TextBox30.TabIndex = 706
        Me.TextBox30.Text = "TEXTBOX30"
        '
        'TextBox29
        '
        Me.TextBox29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox29.Location = New System.Drawing.Point(268, 125)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(165, 20)
        Me.TextBox29.TabIndex = 705
        Me.TextBox29.Text = "TEXTBOX29"
        '
        'TextBox28
        '
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.Location = New System.Drawing.Point(268, 105)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(165, 20)
        Me.TextBox28.TabIndex = 704
        Me.TextBox28.Text = "TEXTBOX28"
        '
        'TextBox27
        '
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox27.Location = New System.Drawing.Point(268, 80)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(165, 20)
        Me.TextBox27.TabIndex = 703
        Me.TextBox27.Text = "TEXTBOX27"
        '
        'TextBox26
        '
        Me.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox26.Location = New System.Drawing.Point(268, 56)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(165, 20)
        Me.TextBox26.TabIndex = 702
        Me.TextBox26.Text = "TEXTBOX26"
        '
        'TextBox25
        '
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox25.Location = New System.Drawing.Point(268, 36)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(165, 20)
        Me.TextBox25.TabIndex = 701
        Me.TextBox25.Text = "TEXTBOX25"
        '
        'TxtMoneda24
        '
        Me.TxtMoneda24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda24.Location = New System.Drawing.Point(433, 35)
        Me.TxtMoneda24.Name = "TxtMoneda24"
        Me.TxtMoneda24.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda24.TabIndex = 700
        Me.TxtMoneda24.Text = "TxtMoneda24"
        Me.TxtMoneda24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda24.TxtMonedaBase = "0"
        Me.TxtMoneda24.TxtMonedaDecimales = ""
        '
        'TxtMoneda68
        '
        Me.TxtMoneda68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda68.Location = New System.Drawing.Point(638, 349)
        Me.TxtMoneda68.Name = "TxtMoneda68"
        Me.TxtMoneda68.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda68.TabIndex = 698
        Me.TxtMoneda68.Text = "TxtMoneda68"
        Me.TxtMoneda68.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda68.TxtMonedaBase = "0"
        Me.TxtMoneda68.TxtMonedaDecimales = ""
        '
        'TxtMoneda67
        '
        Me.TxtMoneda67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda67.Location = New System.Drawing.Point(536, 349)
        Me.TxtMoneda67.Name = "TxtMoneda67"
        Me.TxtMoneda67.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda67.TabIndex = 697
        Me.TxtMoneda67.Text = "TxtMoneda67"
        Me.TxtMoneda67.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda67.TxtMonedaBase = "0"
        Me.TxtMoneda67.TxtMonedaDecimales = ""
        '
        'TxtMoneda66
        '
        Me.TxtMoneda66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda66.Location = New System.Drawing.Point(433, 349)
        Me.TxtMoneda66.Name = "TxtMoneda66"
        Me.TxtMoneda66.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda66.TabIndex = 696
        Me.TxtMoneda66.Text = "TxtMoneda66"
        Me.TxtMoneda66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda66.TxtMonedaBase = "0"
        Me.TxtMoneda66.TxtMonedaDecimales = ""
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(114, 349)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(151, 23)
        Me.Label63.TabIndex = 695
        Me.Label63.Text = "Label63"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox23
        '
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox23.Location = New System.Drawing.Point(9, 349)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(103, 20)
        Me.TextBox23.TabIndex = 694
        Me.TextBox23.Text = "TEXTBOX23"
        '
        'TxtMoneda65
        '
        Me.TxtMoneda65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda65.Location = New System.Drawing.Point(638, 327)
        Me.TxtMoneda65.Name = "TxtMoneda65"
        Me.TxtMoneda65.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda65.TabIndex = 693
        Me.TxtMoneda65.Text = "TxtMoneda65"
        Me.TxtMoneda65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda65.TxtMonedaBase = "0"
        Me.TxtMoneda65.TxtMonedaDecimales = ""
        '
        'TxtMoneda64
        '
        Me.TxtMoneda64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda64.Location = New System.Drawing.Point(535, 327)
        Me.TxtMoneda64.Name = "TxtMoneda64"
        Me.TxtMoneda64.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda64.TabIndex = 692
        Me.TxtMoneda64.Text = "TxtMoneda64"
        Me.TxtMoneda64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda64.TxtMonedaBase = "0"
        Me.TxtMoneda64.TxtMonedaDecimales = ""
        '
        'TxtMoneda63
        '
        Me.TxtMoneda63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda63.Location = New System.Drawing.Point(433, 327)
        Me.TxtMoneda63.Name = "TxtMoneda63"
        Me.TxtMoneda63.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda63.TabIndex = 691
        Me.TxtMoneda63.Text = "TxtMoneda63"
        Me.TxtMoneda63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda63.TxtMonedaBase = "0"
        Me.TxtMoneda63.TxtMonedaDecimales = ""
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(113, 325)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(152, 23)
        Me.Label62.TabIndex = 690
        Me.Label62.Text = "Label62"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox22
        '
        Me.TextBox22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox22.Location = New System.Drawing.Point(9, 326)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(103, 20)
        Me.TextBox22.TabIndex = 689
        Me.TextBox22.Text = "TEXTBOX22"
        '
        'TxtMoneda62
        '
        Me.TxtMoneda62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda62.Location = New System.Drawing.Point(638, 307)
        Me.TxtMoneda62.Name = "TxtMoneda62"
        Me.TxtMoneda62.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda62.TabIndex = 688
        Me.TxtMoneda62.Text = "TxtMoneda62"
        Me.TxtMoneda62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda62.TxtMonedaBase = "0"
        Me.TxtMoneda62.TxtMonedaDecimales = ""
        '
        'TxtMoneda61
        '
        Me.TxtMoneda61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda61.Location = New System.Drawing.Point(535, 306)
        Me.TxtMoneda61.Name = "TxtMoneda61"
        Me.TxtMoneda61.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda61.TabIndex = 687
        Me.TxtMoneda61.Text = "TxtMoneda61"
        Me.TxtMoneda61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda61.TxtMonedaBase = "0"
        Me.TxtMoneda61.TxtMonedaDecimales = ""
        '
        'TxtMoneda60
        '
        Me.TxtMoneda60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda60.Location = New System.Drawing.Point(433, 306)
        Me.TxtMoneda60.Name = "TxtMoneda60"
        Me.TxtMoneda60.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda60.TabIndex = 686
        Me.TxtMoneda60.Text = "TxtMoneda60"
        Me.TxtMoneda60.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda60.TxtMonedaBase = "0"
        Me.TxtMoneda60.TxtMonedaDecimales = ""
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(114, 302)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(151, 23)
        Me.Label61.TabIndex = 685
        Me.Label61.Text = "Label61"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox21
        '
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.Location = New System.Drawing.Point(9, 304)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(103, 20)
        Me.TextBox21.TabIndex = 684
        Me.TextBox21.Text = "TEXTBOX21"
        '
        'TxtMoneda59
        '
        Me.TxtMoneda59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda59.Location = New System.Drawing.Point(640, 284)
        Me.TxtMoneda59.Name = "TxtMoneda59"
        Me.TxtMoneda59.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda59.TabIndex = 683
        Me.TxtMoneda59.Text = "TxtMoneda59"
        Me.TxtMoneda59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda59.TxtMonedaBase = "0"
        Me.TxtMoneda59.TxtMonedaDecimales = ""
        '
        'TxtMoneda58
        '
        Me.TxtMoneda58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda58.Location = New System.Drawing.Point(536, 283)
        Me.TxtMoneda58.Name = "TxtMoneda58"
        Me.TxtMoneda58.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda58.TabIndex = 682
        Me.TxtMoneda58.Text = "TxtMoneda58"
        Me.TxtMoneda58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda58.TxtMonedaBase = "0"
        Me.TxtMoneda58.TxtMonedaDecimales = ""
        '
        'TxtMoneda57
        '
        Me.TxtMoneda57.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda57.Location = New System.Drawing.Point(434, 283)
        Me.TxtMoneda57.Name = "TxtMoneda57"
        Me.TxtMoneda57.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda57.TabIndex = 681
        Me.TxtMoneda57.Text = "TxtMoneda57"
        Me.TxtMoneda57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda57.TxtMonedaBase = "0"
        Me.TxtMoneda57.TxtMonedaDecimales = ""
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(114, 277)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(151, 23)
        Me.Label60.TabIndex = 680
        Me.Label60.Text = "Label60"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox20
        '
        Me.TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox20.Location = New System.Drawing.Point(10, 281)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(103, 20)
        Me.TextBox20.TabIndex = 679
        Me.TextBox20.Text = "TEXTBOX20"
        '
        'TxtMoneda56
        '
        Me.TxtMoneda56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda56.Location = New System.Drawing.Point(639, 262)
        Me.TxtMoneda56.Name = "TxtMoneda56"
        Me.TxtMoneda56.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda56.TabIndex = 678
        Me.TxtMoneda56.Text = "TxtMoneda56"
        Me.TxtMoneda56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda56.TxtMonedaBase = "0"
        Me.TxtMoneda56.TxtMonedaDecimales = ""
        '
        'TxtMoneda55
        '
        Me.TxtMoneda55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda55.Location = New System.Drawing.Point(536, 261)
        Me.TxtMoneda55.Name = "TxtMoneda55"
        Me.TxtMoneda55.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda55.TabIndex = 677
        Me.TxtMoneda55.Text = "TxtMoneda55"
        Me.TxtMoneda55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda55.TxtMonedaBase = "0"
        Me.TxtMoneda55.TxtMonedaDecimales = ""
        '
        'TxtMoneda54
        '
        Me.TxtMoneda54.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda54.Location = New System.Drawing.Point(434, 261)
        Me.TxtMoneda54.Name = "TxtMoneda54"
        Me.TxtMoneda54.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda54.TabIndex = 676
        Me.TxtMoneda54.Text = "TxtMoneda54"
        Me.TxtMoneda54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda54.TxtMonedaBase = "0"
        Me.TxtMoneda54.TxtMonedaDecimales = ""
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(114, 256)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(151, 23)
        Me.Label59.TabIndex = 675
        Me.Label59.Text = "Label59"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox19
        '
        Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox19.Location = New System.Drawing.Point(10, 259)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(103, 20)
        Me.TextBox19.TabIndex = 674
        Me.TextBox19.Text = "TEXTBOX19"
        '
        'TxtMoneda53
        '
        Me.TxtMoneda53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda53.Location = New System.Drawing.Point(639, 241)
        Me.TxtMoneda53.Name = "TxtMoneda53"
        Me.TxtMoneda53.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda53.TabIndex = 673
        Me.TxtMoneda53.Text = "TxtMoneda53"
        Me.TxtMoneda53.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda53.TxtMonedaBase = "0"
        Me.TxtMoneda53.TxtMonedaDecimales = ""
        '
        'TxtMoneda52
        '
        Me.TxtMoneda52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda52.Location = New System.Drawing.Point(536, 240)
        Me.TxtMoneda52.Name = "TxtMoneda52"
        Me.TxtMoneda52.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda52.TabIndex = 672
        Me.TxtMoneda52.Text = "TxtMoneda52"
        Me.TxtMoneda52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda52.TxtMonedaBase = "0"
        Me.TxtMoneda52.TxtMonedaDecimales = ""
        '
        'TxtMoneda51
        '
        Me.TxtMoneda51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda51.Location = New System.Drawing.Point(434, 239)
        Me.TxtMoneda51.Name = "TxtMoneda51"
        Me.TxtMoneda51.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda51.TabIndex = 670
        Me.TxtMoneda51.Text = "TxtMoneda51"
        Me.TxtMoneda51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda51.TxtMonedaBase = "0"
        Me.TxtMoneda51.TxtMonedaDecimales = ""
        '
        'TextBox18
        '
        Me.TextBox18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox18.Location = New System.Drawing.Point(10, 237)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(103, 20)
        Me.TextBox18.TabIndex = 669
        Me.TextBox18.Text = "TEXTBOX18"
        '
        'TxtMoneda50
        '
        Me.TxtMoneda50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda50.Location = New System.Drawing.Point(639, 219)
        Me.TxtMoneda50.Name = "TxtMoneda50"
        Me.TxtMoneda50.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda50.TabIndex = 668
        Me.TxtMoneda50.Text = "TxtMoneda50"
        Me.TxtMoneda50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda50.TxtMonedaBase = "0"
        Me.TxtMoneda50.TxtMonedaDecimales = ""
        '
        'TxtMoneda49
        '
        Me.TxtMoneda49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda49.Location = New System.Drawing.Point(536, 218)
        Me.TxtMoneda49.Name = "TxtMoneda49"
        Me.TxtMoneda49.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda49.TabIndex = 667
        Me.TxtMoneda49.Text = "TxtMoneda49"
        Me.TxtMoneda49.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda49.TxtMonedaBase = "0"
        Me.TxtMoneda49.TxtMonedaDecimales = ""
        '
        'TxtMoneda48
        '
        Me.TxtMoneda48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda48.Location = New System.Drawing.Point(434, 216)
        Me.TxtMoneda48.Name = "TxtMoneda48"
        Me.TxtMoneda48.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda48.TabIndex = 666
        Me.TxtMoneda48.Text = "TxtMoneda48"
        Me.TxtMoneda48.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda48.TxtMonedaBase = "0"
        Me.TxtMoneda48.TxtMonedaDecimales = ""
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(115, 212)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(150, 23)
        Me.Label57.TabIndex = 665
        Me.Label57.Text = "Label57"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox17
        '
        Me.TextBox17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox17.Location = New System.Drawing.Point(10, 215)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(103, 20)
        Me.TextBox17.TabIndex = 664
        Me.TextBox17.Text = "TEXTBOX17"
        '
        'TxtMoneda47
        '
        Me.TxtMoneda47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda47.Location = New System.Drawing.Point(640, 196)
        Me.TxtMoneda47.Name = "TxtMoneda47"
        Me.TxtMoneda47.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda47.TabIndex = 663
        Me.TxtMoneda47.Text = "TxtMoneda47"
        Me.TxtMoneda47.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda47.TxtMonedaBase = "0"
        Me.TxtMoneda47.TxtMonedaDecimales = ""
        '
        'TxtMoneda46
        '
        Me.TxtMoneda46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda46.Location = New System.Drawing.Point(537, 196)
        Me.TxtMoneda46.Name = "TxtMoneda46"
        Me.TxtMoneda46.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda46.TabIndex = 662
        Me.TxtMoneda46.Text = "TxtMoneda46"
        Me.TxtMoneda46.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda46.TxtMonedaBase = "0"
        Me.TxtMoneda46.TxtMonedaDecimales = ""
        '
        'TxtMoneda45
        '
        Me.TxtMoneda45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda45.Location = New System.Drawing.Point(434, 194)
        Me.TxtMoneda45.Name = "TxtMoneda45"
        Me.TxtMoneda45.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda45.TabIndex = 661
        Me.TxtMoneda45.Text = "TxtMoneda45"
        Me.TxtMoneda45.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda45.TxtMonedaBase = "0"
        Me.TxtMoneda45.TxtMonedaDecimales = ""
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(114, 191)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(151, 23)
        Me.Label56.TabIndex = 660
        Me.Label56.Text = "Label56"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox16
        '
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.Location = New System.Drawing.Point(10, 193)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(103, 20)
        Me.TextBox16.TabIndex = 659
        Me.TextBox16.Text = "TEXTBOX16"
        '
        'TxtMoneda44
        '
        Me.TxtMoneda44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda44.Location = New System.Drawing.Point(639, 173)
        Me.TxtMoneda44.Name = "TxtMoneda44"
        Me.TxtMoneda44.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda44.TabIndex = 658
        Me.TxtMoneda44.Text = "TxtMoneda44"
        Me.TxtMoneda44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda44.TxtMonedaBase = "0"
        Me.TxtMoneda44.TxtMonedaDecimales = ""
        '
        'TxtMoneda43
        '
        Me.TxtMoneda43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda43.Location = New System.Drawing.Point(536, 174)
        Me.TxtMoneda43.Name = "TxtMoneda43"
        Me.TxtMoneda43.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda43.TabIndex = 657
        Me.TxtMoneda43.Text = "TxtMoneda43"
        Me.TxtMoneda43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda43.TxtMonedaBase = "0"
        Me.TxtMoneda43.TxtMonedaDecimales = ""
        '
        'TxtMoneda42
        '
        Me.TxtMoneda42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda42.Location = New System.Drawing.Point(434, 172)
        Me.TxtMoneda42.Name = "TxtMoneda42"
        Me.TxtMoneda42.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda42.TabIndex = 656
        Me.TxtMoneda42.Text = "TxtMoneda42"
        Me.TxtMoneda42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda42.TxtMonedaBase = "0"
        Me.TxtMoneda42.TxtMonedaDecimales = ""
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(119, 167)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(146, 23)
        Me.Label55.TabIndex = 655
        Me.Label55.Text = "Label55"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox15
        '
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.Location = New System.Drawing.Point(10, 170)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(103, 20)
        Me.TextBox15.TabIndex = 654
        Me.TextBox15.Text = "TEXTBOX15"
        '
        'TxtMoneda41
        '
        Me.TxtMoneda41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda41.Location = New System.Drawing.Point(639, 149)
        Me.TxtMoneda41.Name = "TxtMoneda41"
        Me.TxtMoneda41.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda41.TabIndex = 653
        Me.TxtMoneda41.Text = "TxtMoneda41"
        Me.TxtMoneda41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda41.TxtMonedaBase = "0"
        Me.TxtMoneda41.TxtMonedaDecimales = ""
        '
        'TxtMoneda40
        '
        Me.TxtMoneda40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda40.Location = New System.Drawing.Point(537, 149)
        Me.TxtMoneda40.Name = "TxtMoneda40"
        Me.TxtMoneda40.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda40.TabIndex = 652
        Me.TxtMoneda40.Text = "TxtMoneda40"
        Me.TxtMoneda40.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda40.TxtMonedaBase = "0"
        Me.TxtMoneda40.TxtMonedaDecimales = ""
        '
        'TxtMoneda39
        '
        Me.TxtMoneda39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda39.Location = New System.Drawing.Point(434, 148)
        Me.TxtMoneda39.Name = "TxtMoneda39"
        Me.TxtMoneda39.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda39.TabIndex = 651
        Me.TxtMoneda39.Text = "TxtMoneda39"
        Me.TxtMoneda39.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda39.TxtMonedaBase = "0"
        Me.TxtMoneda39.TxtMonedaDecimales = ""
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(119, 144)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(146, 23)
        Me.Label54.TabIndex = 650
        Me.Label54.Text = "Label54"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox14
        '
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.Location = New System.Drawing.Point(10, 148)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(103, 20)
        Me.TextBox14.TabIndex = 649
        Me.TextBox14.Text = "TEXTBOX14"
        '
        'TxtMoneda38
        '
        Me.TxtMoneda38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda38.Location = New System.Drawing.Point(639, 125)
        Me.TxtMoneda38.Name = "TxtMoneda38"
        Me.TxtMoneda38.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda38.TabIndex = 648
        Me.TxtMoneda38.Text = "TxtMoneda38"
        Me.TxtMoneda38.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda38.TxtMonedaBase = "0"
        Me.TxtMoneda38.TxtMonedaDecimales = ""
        '
        'TxtMoneda37
        '
        Me.TxtMoneda37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda37.Location = New System.Drawing.Point(537, 125)
        Me.TxtMoneda37.Name = "TxtMoneda37"
        Me.TxtMoneda37.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda37.TabIndex = 647
        Me.TxtMoneda37.Text = "TxtMoneda37"
        Me.TxtMoneda37.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda37.TxtMonedaBase = "0"
        Me.TxtMoneda37.TxtMonedaDecimales = ""
        '
        'TxtMoneda36
        '
        Me.TxtMoneda36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda36.Location = New System.Drawing.Point(434, 125)
        Me.TxtMoneda36.Name = "TxtMoneda36"
        Me.TxtMoneda36.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda36.TabIndex = 646
        Me.TxtMoneda36.Text = "TxtMoneda36"
        Me.TxtMoneda36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda36.TxtMonedaBase = "0"
        Me.TxtMoneda36.TxtMonedaDecimales = ""
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(116, 122)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(149, 23)
        Me.Label53.TabIndex = 645
        Me.Label53.Text = "Label53"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox13
        '
        Me.TextBox13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox13.Location = New System.Drawing.Point(10, 125)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(103, 20)
        Me.TextBox13.TabIndex = 644
        Me.TextBox13.Text = "TEXTBOX13"
        '
        'TxtMoneda35
        '
        Me.TxtMoneda35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda35.Location = New System.Drawing.Point(639, 104)
        Me.TxtMoneda35.Name = "TxtMoneda35"
        Me.TxtMoneda35.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda35.TabIndex = 643
        Me.TxtMoneda35.Text = "TxtMoneda35"
        Me.TxtMoneda35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda35.TxtMonedaBase = "0"
        Me.TxtMoneda35.TxtMonedaDecimales = ""
        '
        'TxtMoneda34
        '
        Me.TxtMoneda34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda34.Location = New System.Drawing.Point(535, 103)
        Me.TxtMoneda34.Name = "TxtMoneda34"
        Me.TxtMoneda34.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda34.TabIndex = 642
        Me.TxtMoneda34.Text = "TxtMoneda34"
        Me.TxtMoneda34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda34.TxtMonedaBase = "0"
        Me.TxtMoneda34.TxtMonedaDecimales = ""
        '
        'TxtMoneda33
        '
        Me.TxtMoneda33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda33.Location = New System.Drawing.Point(434, 102)
        Me.TxtMoneda33.Name = "TxtMoneda33"
        Me.TxtMoneda33.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda33.TabIndex = 641
        Me.TxtMoneda33.Text = "TxtMoneda33"
        Me.TxtMoneda33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda33.TxtMonedaBase = "0"
        Me.TxtMoneda33.TxtMonedaDecimales = ""
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(116, 99)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(149, 23)
        Me.Label52.TabIndex = 640
        Me.Label52.Text = "Label52"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox12
        '
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.Location = New System.Drawing.Point(10, 102)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(103, 20)
        Me.TextBox12.TabIndex = 639
        Me.TextBox12.Text = "TEXTBOX12"
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(639, 82)
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda32.TabIndex = 638
        Me.TxtMoneda32.Text = "TxtMoneda32"
        Me.TxtMoneda32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = ""
        '
        'TxtMoneda31
        '
        Me.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda31.Location = New System.Drawing.Point(535, 81)
        Me.TxtMoneda31.Name = "TxtMoneda31"
        Me.TxtMoneda31.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda31.TabIndex = 637
        Me.TxtMoneda31.Text = "TxtMoneda31"
        Me.TxtMoneda31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda31.TxtMonedaBase = "0"
        Me.TxtMoneda31.TxtMonedaDecimales = ""
        '
        'TxtMoneda30
        '
        Me.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda30.Location = New System.Drawing.Point(433, 79)
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda30.TabIndex = 636
        Me.TxtMoneda30.Text = "TxtMoneda30"
        Me.TxtMoneda30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda30.TxtMonedaBase = "0"
        Me.TxtMoneda30.TxtMonedaDecimales = ""
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(119, 77)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(146, 23)
        Me.Label51.TabIndex = 635
        Me.Label51.Text = "Label51"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox10
        '
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(10, 78)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(103, 20)
        Me.TextBox10.TabIndex = 634
        Me.TextBox10.Text = "TEXTBOX10"
        '
        'TxtMoneda29
        '
        Me.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda29.Location = New System.Drawing.Point(639, 60)
        Me.TxtMoneda29.Name = "TxtMoneda29"
        Me.TxtMoneda29.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda29.TabIndex = 633
        Me.TxtMoneda29.Text = "TxtMoneda29"
        Me.TxtMoneda29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda29.TxtMonedaBase = "0"
        Me.TxtMoneda29.TxtMonedaDecimales = ""
        '
        'TxtMoneda28
        '
        Me.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda28.Location = New System.Drawing.Point(535, 59)
        Me.TxtMoneda28.Name = "TxtMoneda28"
        Me.TxtMoneda28.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda28.TabIndex = 632
        Me.TxtMoneda28.Text = "TxtMoneda28"
        Me.TxtMoneda28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda28.TxtMonedaBase = "0"
        Me.TxtMoneda28.TxtMonedaDecimales = ""
        '
        'TxtMoneda27
        '
        Me.TxtMoneda27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda27.Location = New System.Drawing.Point(433, 56)
        Me.TxtMoneda27.Name = "TxtMoneda27"
        Me.TxtMoneda27.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda27.TabIndex = 628
        Me.TxtMoneda27.Text = "TxtMoneda27"
        Me.TxtMoneda27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda27.TxtMonedaBase = "0"
        Me.TxtMoneda27.TxtMonedaDecimales = ""
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(116, 52)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(149, 23)
        Me.Label50.TabIndex = 631
        Me.Label50.Text = "Label50"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox9
        '
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.Location = New System.Drawing.Point(9, 55)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(103, 20)
        Me.TextBox9.TabIndex = 630
        Me.TextBox9.Text = "TEXTBOX9"
        '
        'TxtMoneda26
        '
        Me.TxtMoneda26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda26.Location = New System.Drawing.Point(639, 36)
        Me.TxtMoneda26.Name = "TxtMoneda26"
        Me.TxtMoneda26.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda26.TabIndex = 629
        Me.TxtMoneda26.Text = "TxtMoneda26"
        Me.TxtMoneda26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda26.TxtMonedaBase = "0"
        Me.TxtMoneda26.TxtMonedaDecimales = ""
        '
        'TxtMoneda25
        '
        Me.TxtMoneda25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda25.Location = New System.Drawing.Point(535, 35)
        Me.TxtMoneda25.Name = "TxtMoneda25"
        Me.TxtMoneda25.Size = New System.Drawing.Size(101, 20)
        Me.TxtMoneda25.TabIndex = 628
        Me.TxtMoneda25.Text = "TxtMoneda25"
        Me.TxtMoneda25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda25.TxtMonedaBase = "0"
        Me.TxtMoneda25.TxtMonedaDecimales = ""
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(114, 32)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(151, 23)
        Me.Label33.TabIndex = 628
        Me.Label33.Text = "Label33"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Location = New System.Drawing.Point(10, 33)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(103, 20)
        Me.TextBox5.TabIndex = 627
        Me.TextBox5.Text = "TEXTBOX5"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(704, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(42, 23)
        Me.Label34.TabIndex = 511
        Me.Label34.Text = "Modelo"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(659, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(42, 23)
        Me.Label35.TabIndex = 510
        Me.Label35.Text = "Modelo"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(615, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(42, 23)
        Me.Label36.TabIndex = 509
        Me.Label36.Text = "Modelo"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(571, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(42, 23)
        Me.Label37.TabIndex = 508
        Me.Label37.Text = "Modelo"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(528, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(42, 23)
        Me.Label38.TabIndex = 507
        Me.Label38.Text = "Modelo"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(485, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(42, 23)
        Me.Label39.TabIndex = 506
        Me.Label39.Text = "Modelo"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(442, 5)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(42, 23)
        Me.Label40.TabIndex = 505
        Me.Label40.Text = "Modelo"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(399, 5)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(42, 23)
        Me.Label41.TabIndex = 504
        Me.Label41.Text = "Modelo"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(356, 5)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(42, 23)
        Me.Label42.TabIndex = 503
        Me.Label42.Text = "Modelo"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(313, 5)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(42, 23)
        Me.Label43.TabIndex = 502
        Me.Label43.Text = "Modelo"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Location = New System.Drawing.Point(270, 5)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(42, 23)
        Me.Label44.TabIndex = 501
        Me.Label44.Text = "Modelo"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(227, 5)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(42, 23)
        Me.Label45.TabIndex = 500
        Me.Label45.Text = "Modelo"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Location = New System.Drawing.Point(184, 5)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(42, 23)
        Me.Label46.TabIndex = 499
        Me.Label46.Text = "Modelo"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Location = New System.Drawing.Point(140, 5)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 23)
        Me.Label47.TabIndex = 498
        Me.Label47.Text = "Modelo"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Location = New System.Drawing.Point(97, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(42, 23)
        Me.Label48.TabIndex = 497
        Me.Label48.Text = "Modelo"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Location = New System.Drawing.Point(4, 5)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(80, 23)
        Me.Label49.TabIndex = 496
        Me.Label49.Text = "Color Tela"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(115, 236)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(150, 23)
        Me.Label58.TabIndex = 699
        Me.Label58.Text = "Label58"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.DataGrid1)
        Me.Panel4.Controls.Add(Me.Label79)
        Me.Panel4.Controls.Add(Me.Label80)
        Me.Panel4.Controls.Add(Me.Label83)
        Me.Panel4.Controls.Add(Me.Label84)
        Me.Panel4.Controls.Add(Me.Label85)
        Me.Panel4.Controls.Add(Me.Label86)
        Me.Panel4.Controls.Add(Me.Label87)
        Me.Panel4.Controls.Add(Me.Label88)
        Me.Panel4.Controls.Add(Me.Label89)
        Me.Panel4.Controls.Add(Me.Label90)
        Me.Panel4.Controls.Add(Me.Label91)
        Me.Panel4.Controls.Add(Me.Label92)
        Me.Panel4.Controls.Add(Me.Label93)
        Me.Panel4.Controls.Add(Me.Label94)
        Me.Panel4.Controls.Add(Me.Label95)
        Me.Panel4.Controls.Add(Me.Label96)
        Me.Panel4.Location = New System.Drawing.Point(17, 216)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(791, 384)
        Me.Panel4.TabIndex = 699
        '
        'DataGrid1
        '
        Me.DataGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid1.CaptionBackColor = System.Drawing.Color.RoyalBlue
        Me.DataGrid1.CaptionText = "Detalle"
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.FlatMode = True
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(3, 28)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(783, 173)
        Me.DataGrid1.TabIndex = 699
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Location = New System.Drawing.Point(704, 5)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(42, 23)
        Me.Label79.TabIndex = 511
        Me.Label79.Text = "Modelo"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Location = New System.Drawing.Point(659, 6)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(42, 23)
        Me.Label80.TabIndex = 510
        Me.Label80.Text = "Modelo"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Location = New System.Drawing.Point(615, 6)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(42, 23)
        Me.Label83.TabIndex = 509
        Me.Label83.Text = "Modelo"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Location = New System.Drawing.Point(571, 6)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(42, 23)
        Me.Label84.TabIndex = 508
        Me.Label84.Text = "Modelo"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Location = New System.Drawing.Point(528, 6)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(42, 23)
        Me.Label85.TabIndex = 507
        Me.Label85.Text = "Modelo"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(485, 6)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(42, 23)
        Me.Label86.TabIndex = 506
        Me.Label86.Text = "Modelo"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(442, 5)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(42, 23)
        Me.Label87.TabIndex = 505
        Me.Label87.Text = "Modelo"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(399, 5)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(42, 23)
        Me.Label88.TabIndex = 504
        Me.Label88.Text = "Modelo"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label89
        '
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(356, 5)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(42, 23)
        Me.Label89.TabIndex = 503
        Me.Label89.Text = "Modelo"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label90
        '
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(313, 5)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(42, 23)
        Me.Label90.TabIndex = 502
        Me.Label90.Text = "Modelo"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label91
        '
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(270, 5)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(42, 23)
        Me.Label91.TabIndex = 501
        Me.Label91.Text = "Modelo"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(227, 5)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(42, 23)
        Me.Label92.TabIndex = 500
        Me.Label92.Text = "Modelo"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label93
        '
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(184, 5)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(42, 23)
        Me.Label93.TabIndex = 499
        Me.Label93.Text = "Modelo"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label94
        '
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Location = New System.Drawing.Point(140, 5)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(43, 23)
        Me.Label94.TabIndex = 498
        Me.Label94.Text = "Modelo"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label95
        '
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Location = New System.Drawing.Point(97, 5)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(42, 23)
        Me.Label95.TabIndex = 497
        Me.Label95.Text = "Modelo"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label96
        '
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Location = New System.Drawing.Point(4, 5)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(80, 23)
        Me.Label96.TabIndex = 496
        Me.Label96.Text = "narciso"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox24.Location = New System.Drawing.Point(676, 187)
        Me.TextBox24.MaxLength = 50
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(89, 20)
        Me.TextBox24.TabIndex = 628
        Me.TextBox24.Text = "TEXTBOX24"
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Location = New System.Drawing.Point(522, 188)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(151, 23)
        Me.Label81.TabIndex = 629
        Me.Label81.Text = "Label81"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.DataGrid2)
        Me.Panel5.Controls.Add(Me.Label64)
        Me.Panel5.Controls.Add(Me.Label65)
        Me.Panel5.Controls.Add(Me.Label66)
        Me.Panel5.Controls.Add(Me.Label67)
        Me.Panel5.Controls.Add(Me.Label68)
        Me.Panel5.Controls.Add(Me.Label69)
        Me.Panel5.Controls.Add(Me.Label70)
        Me.Panel5.Controls.Add(Me.Label71)
        Me.Panel5.Controls.Add(Me.Label72)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Controls.Add(Me.Label74)
        Me.Panel5.Controls.Add(Me.Label75)
        Me.Panel5.Controls.Add(Me.Label76)
        Me.Panel5.Controls.Add(Me.Label77)
        Me.Panel5.Controls.Add(Me.Label78)
        Me.Panel5.Controls.Add(Me.Label97)
        Me.Panel5.Location = New System.Drawing.Point(21, 212)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(791, 384)
        Me.Panel5.TabIndex = 700
        '
        'DataGrid2
        '
        Me.DataGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid2.CaptionBackColor = System.Drawing.Color.RoyalBlue
        Me.DataGrid2.CaptionText = "Detalle"
        Me.DataGrid2.DataMember = ""
        Me.DataGrid2.FlatMode = True
        Me.DataGrid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid2.Location = New System.Drawing.Point(3, 28)
        Me.DataGrid2.Name = "DataGrid2"
        Me.DataGrid2.Size = New System.Drawing.Size(783, 173)
        Me.DataGrid2.TabIndex = 699
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Location = New System.Drawing.Point(704, 5)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(42, 23)
        Me.Label64.TabIndex = 511
        Me.Label64.Text = "Modelo"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(659, 6)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(42, 23)
        Me.Label65.TabIndex = 510
        Me.Label65.Text = "Modelo"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(615, 6)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(42, 23)
        Me.Label66.TabIndex = 509
        Me.Label66.Text = "Modelo"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(571, 6)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(42, 23)
        Me.Label67.TabIndex = 508
        Me.Label67.Text = "Modelo"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Location = New System.Drawing.Point(528, 6)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(42, 23)
        Me.Label68.TabIndex = 507
        Me.Label68.Text = "Modelo"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Location = New System.Drawing.Point(485, 6)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(42, 23)
        Me.Label69.TabIndex = 506
        Me.Label69.Text = "Modelo"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Location = New System.Drawing.Point(442, 5)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(42, 23)
        Me.Label70.TabIndex = 505
        Me.Label70.Text = "Modelo"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Location = New System.Drawing.Point(399, 5)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(42, 23)
        Me.Label71.TabIndex = 504
        Me.Label71.Text = "Modelo"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Location = New System.Drawing.Point(356, 5)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(42, 23)
        Me.Label72.TabIndex = 503
        Me.Label72.Text = "Modelo"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Location = New System.Drawing.Point(313, 5)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(42, 23)
        Me.Label73.TabIndex = 502
        Me.Label73.Text = "Modelo"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(270, 5)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(42, 23)
        Me.Label74.TabIndex = 501
        Me.Label74.Text = "Modelo"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(227, 5)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(42, 23)
        Me.Label75.TabIndex = 500
        Me.Label75.Text = "Modelo"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Location = New System.Drawing.Point(184, 5)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(42, 23)
        Me.Label76.TabIndex = 499
        Me.Label76.Text = "Modelo"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Location = New System.Drawing.Point(140, 5)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(43, 23)
        Me.Label77.TabIndex = 498
        Me.Label77.Text = "Modelo"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Location = New System.Drawing.Point(97, 5)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(42, 23)
        Me.Label78.TabIndex = 497
        Me.Label78.Text = "Modelo"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label97
        '
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Location = New System.Drawing.Point(4, 5)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(80, 23)
        Me.Label97.TabIndex = 496
        Me.Label97.Text = "PANEL 5"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(132, 6)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(104, 20)
        Me.Fecha1.TabIndex = 6
        Me.Fecha1.Text = "Fecha1"
        '
        'TxtMoneda69
        '
        Me.TxtMoneda69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda69.Location = New System.Drawing.Point(346, 140)
        Me.TxtMoneda69.Name = "TxtMoneda69"
        Me.TxtMoneda69.Size = New System.Drawing.Size(28, 20)
        Me.TxtMoneda69.TabIndex = 701
        Me.TxtMoneda69.Text = "TxtMoneda69"
        Me.TxtMoneda69.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda69.TxtMonedaBase = "0"
        Me.TxtMoneda69.TxtMonedaDecimales = ""
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(317, 140)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(26, 20)
        Me.TxtMoneda5.TabIndex = 702
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = ""
        '
        'TxtMoneda70
        '
        Me.TxtMoneda70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda70.Location = New System.Drawing.Point(377, 140)
        Me.TxtMoneda70.Name = "TxtMoneda70"
        Me.TxtMoneda70.Size = New System.Drawing.Size(28, 20)
        Me.TxtMoneda70.TabIndex = 703
        Me.TxtMoneda70.Text = "TxtMoneda70"
        Me.TxtMoneda70.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda70.TxtMonedaBase = "0"
        Me.TxtMoneda70.TxtMonedaDecimales = ""
        '
        'TxtMoneda71
        '
        Me.TxtMoneda71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda71.Location = New System.Drawing.Point(408, 140)
        Me.TxtMoneda71.Name = "TxtMoneda71"
        Me.TxtMoneda71.Size = New System.Drawing.Size(28, 20)
        Me.TxtMoneda71.TabIndex = 704
        Me.TxtMoneda71.Text = "TxtMoneda71"
        Me.TxtMoneda71.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda71.TxtMonedaBase = "0"
        Me.TxtMoneda71.TxtMonedaDecimales = ""
        '
        'TxtMoneda72
        '
        Me.TxtMoneda72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda72.Location = New System.Drawing.Point(438, 140)
        Me.TxtMoneda72.Name = "TxtMoneda72"
        Me.TxtMoneda72.Size = New System.Drawing.Size(28, 20)
        Me.TxtMoneda72.TabIndex = 705
        Me.TxtMoneda72.Text = "TxtMoneda72"
        Me.TxtMoneda72.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda72.TxtMonedaBase = "0"
        Me.TxtMoneda72.TxtMonedaDecimales = ""
        '
        'FrmOrdenfabricacion222
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(852, 617)
        Me.Controls.Add(Me.TxtMoneda72)
        Me.Controls.Add(Me.TxtMoneda71)
        Me.Controls.Add(Me.TxtMoneda70)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda69)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.Label81)
        Me.Controls.Add(Me.TextBox24)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdVistaPrevia)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label82)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtFocus)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.WinPopup1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmOrdenfabricacion222"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orden de fabricación"
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        CType(Me.DataGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
