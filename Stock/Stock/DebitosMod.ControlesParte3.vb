Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Data.OleDb

Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()


        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DebitosMod))
        Me.TxtMoneda52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda52.Location = New System.Drawing.Point(160, 467)
        Me.TxtMoneda52.Name = "TxtMoneda52"
        Me.TxtMoneda52.ReadOnly = True
        Me.TxtMoneda52.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda52.TabIndex = 11
        Me.TxtMoneda52.Text = "TxtMoneda52"
        Me.TxtMoneda52.TxtMonedaBase = "0"
        Me.TxtMoneda52.TxtMonedaDecimales = ""
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdAnular)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(1246, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 203)
        Me.Panel2.TabIndex = 20
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(38, 166)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 34)
        Me.Button2.TabIndex = 11
        Me.Button2.Text = "C"
        Me.ToolTip1.SetToolTip(Me.Button2, "Buscar Comprobante")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.cmdGrabar.TabIndex = 4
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
        Me.cmdModificar.Location = New System.Drawing.Point(3, 38)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.Enabled = False
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 8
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
        Me.cmdPrimero.Enabled = False
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 1
        Me.cmdPrimero.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
        Me.cmdPrimero.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.Enabled = False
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
        Me.cmdCancelar.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdAnular
        '
        Me.cmdAnular.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnular.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnular.Image = CType(resources.GetObject("cmdAnular.Image"), System.Drawing.Image)
        Me.cmdAnular.Location = New System.Drawing.Point(3, 166)
        Me.cmdAnular.Name = "cmdAnular"
        Me.cmdAnular.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnular.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.cmdAnular, "Anular un Comprobante")
        Me.cmdAnular.UseVisualStyleBackColor = False
        Me.cmdAnular.Visible = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.Enabled = False
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 7
        Me.cmdUltimo.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
        Me.cmdUltimo.UseVisualStyleBackColor = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.Enabled = False
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 5
        Me.cmdSiguiente.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.Enabled = False
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 3
        Me.cmdAnterior.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
        Me.cmdAnterior.UseVisualStyleBackColor = False
        '
        'TextBox31
        '
        Me.TextBox31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox31.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox31.Location = New System.Drawing.Point(908, 443)
        Me.TextBox31.MaxLength = 5
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(96, 20)
        Me.TextBox31.TabIndex = 13
        Me.TextBox31.Text = "TEXTBOX31"
        '
        'Label90
        '
        Me.Label90.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(1012, 443)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(271, 20)
        Me.Label90.TabIndex = 607
        Me.Label90.Text = "Label90"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label91
        '
        Me.Label91.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(836, 443)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(64, 20)
        Me.Label91.TabIndex = 606
        Me.Label91.Text = "Zona"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox30
        '
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox30.Location = New System.Drawing.Point(1061, 121)
        Me.TextBox30.MaxLength = 0
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(32, 20)
        Me.TextBox30.TabIndex = 8
        Me.TextBox30.Text = "TextBox30"
        '
        'Label89
        '
        Me.Label89.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(453, 443)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(144, 23)
        Me.Label89.TabIndex = 603
        Me.Label89.Text = "Fecha Vencimiento"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox28
        '
        Me.TextBox28.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.Location = New System.Drawing.Point(604, 467)
        Me.TextBox28.MaxLength = 10
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(96, 20)
        Me.TextBox28.TabIndex = 19
        Me.TextBox28.Text = "TextBox28"
        Me.TextBox28.Visible = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.Label161)
        Me.GroupBox11.Controls.Add(Me.Label155)
        Me.GroupBox11.Controls.Add(Me.Label160)
        Me.GroupBox11.Controls.Add(Me.Label159)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda61)
        Me.GroupBox11.Controls.Add(Me.Label158)
        Me.GroupBox11.Controls.Add(Me.Label157)
        Me.GroupBox11.Controls.Add(Me.Label156)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda181)
        Me.GroupBox11.Controls.Add(Me.Label154)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda182)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda179)
        Me.GroupBox11.Controls.Add(Me.Label153)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda180)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda156)
        Me.GroupBox11.Controls.Add(Me.Label152)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda157)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda154)
        Me.GroupBox11.Controls.Add(Me.Label151)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda155)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda172)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda173)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda174)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda175)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda176)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda177)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda178)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda165)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda166)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda167)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda168)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda169)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda170)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda171)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda158)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda159)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda160)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda161)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda162)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda163)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda164)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda151)
        Me.GroupBox11.Controls.Add(Me.Label134)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda152)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda149)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda150)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda147)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda148)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda146)
        Me.GroupBox11.Controls.Add(Me.Label130)
        Me.GroupBox11.Controls.Add(Me.Label129)
        Me.GroupBox11.Controls.Add(Me.Label128)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda137)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda138)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda139)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda140)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda141)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda142)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda143)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda144)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda129)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda130)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda131)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda132)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda133)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda134)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda135)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda136)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda70)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda71)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda72)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda73)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda74)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda75)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda76)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda77)
        Me.GroupBox11.Controls.Add(Me.Label120)
        Me.GroupBox11.Controls.Add(Me.Label121)
        Me.GroupBox11.Controls.Add(Me.Label122)
        Me.GroupBox11.Controls.Add(Me.Label123)
        Me.GroupBox11.Controls.Add(Me.Label124)
        Me.GroupBox11.Controls.Add(Me.Label125)
        Me.GroupBox11.Controls.Add(Me.Label126)
        Me.GroupBox11.Controls.Add(Me.Label127)
        Me.GroupBox11.Controls.Add(Me.Label80)
        Me.GroupBox11.Controls.Add(Me.Label81)
        Me.GroupBox11.Controls.Add(Me.Label82)
        Me.GroupBox11.Controls.Add(Me.Label83)
        Me.GroupBox11.Controls.Add(Me.Label84)
        Me.GroupBox11.Controls.Add(Me.Label85)
        Me.GroupBox11.Controls.Add(Me.Label86)
        Me.GroupBox11.Controls.Add(Me.Label87)
        Me.GroupBox11.Controls.Add(Me.Label72)
        Me.GroupBox11.Controls.Add(Me.Label60)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda50)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda48)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda49)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda46)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda47)
        Me.GroupBox11.Controls.Add(Me.Label79)
        Me.GroupBox11.Controls.Add(Me.Label77)
        Me.GroupBox11.Controls.Add(Me.Label76)
        Me.GroupBox11.Controls.Add(Me.Label75)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda62)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda39)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda40)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda41)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda42)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda43)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda44)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda45)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda38)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda37)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda36)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda34)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda33)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda32)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda17)
        Me.GroupBox11.Controls.Add(Me.Label70)
        Me.GroupBox11.Controls.Add(Me.Label68)
        Me.GroupBox11.Controls.Add(Me.Label67)
        Me.GroupBox11.Controls.Add(Me.Label66)
        Me.GroupBox11.Controls.Add(Me.Label65)
        Me.GroupBox11.Controls.Add(Me.Label64)
        Me.GroupBox11.Controls.Add(Me.Label63)
        Me.GroupBox11.Controls.Add(Me.Label62)
        Me.GroupBox11.Controls.Add(Me.Label59)
        Me.GroupBox11.Controls.Add(Me.Label61)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda54)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda55)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda56)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda57)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda58)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda59)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda60)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda53)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda66)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda67)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda68)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda69)
        Me.GroupBox11.Controls.Add(Me.Label131)
        Me.GroupBox11.Controls.Add(Me.Label132)
        Me.GroupBox11.Controls.Add(Me.Label133)
        Me.GroupBox11.Location = New System.Drawing.Point(14, 170)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(1228, 267)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Cantidades"
        Me.GroupBox11.Visible = False
        '
        'Label161
        '
        Me.Label161.BackColor = System.Drawing.Color.Transparent
        Me.Label161.Location = New System.Drawing.Point(5, 269)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(85, 20)
        Me.Label161.TabIndex = 676
        Me.Label161.Text = "Agregados"
        Me.Label161.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label155
        '
        Me.Label155.BackColor = System.Drawing.Color.Transparent
        Me.Label155.Location = New System.Drawing.Point(262, 268)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(146, 23)
        Me.Label155.TabIndex = 669
        Me.Label155.Text = "Precio Unitario"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label160
        '
        Me.Label160.BackColor = System.Drawing.Color.Transparent
        Me.Label160.Location = New System.Drawing.Point(176, 269)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(83, 20)
        Me.Label160.TabIndex = 675
        Me.Label160.Text = "Grano"
        Me.Label160.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label159
        '
        Me.Label159.BackColor = System.Drawing.Color.Transparent
        Me.Label159.Location = New System.Drawing.Point(90, 268)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(83, 23)
        Me.Label159.TabIndex = 674
        Me.Label159.Text = "Nescafe"
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtMoneda61
        '
        Me.TxtMoneda61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda61.Location = New System.Drawing.Point(179, 294)
        Me.TxtMoneda61.Name = "TxtMoneda61"
        Me.TxtMoneda61.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda61.TabIndex = 673
        Me.TxtMoneda61.Text = "TxtMoneda61"
        Me.TxtMoneda61.TxtMonedaBase = "0"
        Me.TxtMoneda61.TxtMonedaDecimales = ""
        '
        'Label158
        '
        Me.Label158.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label158.BackColor = System.Drawing.Color.Transparent
        Me.Label158.Location = New System.Drawing.Point(800, 268)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(146, 23)
        Me.Label158.TabIndex = 672
        Me.Label158.Text = "Precio Unitario"
        Me.Label158.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label157
        '
        Me.Label157.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label157.BackColor = System.Drawing.Color.Transparent
        Me.Label157.Location = New System.Drawing.Point(1044, 268)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(146, 23)
        Me.Label157.TabIndex = 671
        Me.Label157.Text = "Precio Unitario"
        Me.Label157.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label156
        '
        Me.Label156.BackColor = System.Drawing.Color.Transparent
        Me.Label156.Location = New System.Drawing.Point(531, 268)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(146, 23)
        Me.Label156.TabIndex = 670
        Me.Label156.Text = "Precio Unitario"
        Me.Label156.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda181
        '
        Me.TxtMoneda181.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda181.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda181.Location = New System.Drawing.Point(959, 294)
        Me.TxtMoneda181.Name = "TxtMoneda181"
        Me.TxtMoneda181.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda181.TabIndex = 667
        Me.TxtMoneda181.Text = "TxtMoneda181"
        Me.TxtMoneda181.TxtMonedaBase = "0"
        Me.TxtMoneda181.TxtMonedaDecimales = ""
        '
        'Label154
        '
        Me.Label154.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label154.BackColor = System.Drawing.Color.Transparent
        Me.Label154.Location = New System.Drawing.Point(889, 294)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(64, 20)
        Me.Label154.TabIndex = 668
        Me.Label154.Text = "Cocido"
        Me.Label154.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda182
        '
        Me.TxtMoneda182.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda182.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda182.Location = New System.Drawing.Point(1045, 294)
        Me.TxtMoneda182.Name = "TxtMoneda182"
        Me.TxtMoneda182.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda182.TabIndex = 666
        Me.TxtMoneda182.Text = "TxtMoneda182"
        Me.TxtMoneda182.TxtMonedaBase = "0"
        Me.TxtMoneda182.TxtMonedaDecimales = ""
        '
        'TxtMoneda179
        '
        Me.TxtMoneda179.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda179.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda179.Location = New System.Drawing.Point(715, 294)
        Me.TxtMoneda179.Name = "TxtMoneda179"
        Me.TxtMoneda179.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda179.TabIndex = 664
        Me.TxtMoneda179.Text = "TxtMoneda179"
        Me.TxtMoneda179.TxtMonedaBase = "0"
        Me.TxtMoneda179.TxtMonedaDecimales = ""
        '
        'Label153
        '
        Me.Label153.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label153.BackColor = System.Drawing.Color.Transparent
        Me.Label153.Location = New System.Drawing.Point(624, 294)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(86, 20)
        Me.Label153.TabIndex = 665
        Me.Label153.Text = "Chocolate"
        Me.Label153.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda180
        '
        Me.TxtMoneda180.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda180.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda180.Location = New System.Drawing.Point(801, 294)
        Me.TxtMoneda180.Name = "TxtMoneda180"
        Me.TxtMoneda180.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda180.TabIndex = 663
        Me.TxtMoneda180.Text = "TxtMoneda180"
        Me.TxtMoneda180.TxtMonedaBase = "0"
        Me.TxtMoneda180.TxtMonedaDecimales = ""
        '
        'TxtMoneda156
        '
        Me.TxtMoneda156.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda156.Location = New System.Drawing.Point(446, 294)
        Me.TxtMoneda156.Name = "TxtMoneda156"
        Me.TxtMoneda156.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda156.TabIndex = 661
        Me.TxtMoneda156.Text = "TxtMoneda156"
        Me.TxtMoneda156.TxtMonedaBase = "0"
        Me.TxtMoneda156.TxtMonedaDecimales = ""
        '
        'Label152
        '
        Me.Label152.BackColor = System.Drawing.Color.Transparent
        Me.Label152.Location = New System.Drawing.Point(376, 294)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(64, 20)
        Me.Label152.TabIndex = 662
        Me.Label152.Text = "Leche"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda157
        '
        Me.TxtMoneda157.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda157.Location = New System.Drawing.Point(532, 294)
        Me.TxtMoneda157.Name = "TxtMoneda157"
        Me.TxtMoneda157.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda157.TabIndex = 660
        Me.TxtMoneda157.Text = "TxtMoneda157"
        Me.TxtMoneda157.TxtMonedaBase = "0"
        Me.TxtMoneda157.TxtMonedaDecimales = ""
        '
        'TxtMoneda154
        '
        Me.TxtMoneda154.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda154.Location = New System.Drawing.Point(93, 294)
        Me.TxtMoneda154.Name = "TxtMoneda154"
        Me.TxtMoneda154.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda154.TabIndex = 658
        Me.TxtMoneda154.Text = "TxtMoneda154"
        Me.TxtMoneda154.TxtMonedaBase = "0"
        Me.TxtMoneda154.TxtMonedaDecimales = ""
        '
        'Label151
        '
        Me.Label151.BackColor = System.Drawing.Color.Transparent
        Me.Label151.Location = New System.Drawing.Point(21, 294)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(64, 20)
        Me.Label151.TabIndex = 659
        Me.Label151.Text = "Café"
        Me.Label151.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda155
        '
        Me.TxtMoneda155.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda155.Location = New System.Drawing.Point(265, 294)
        Me.TxtMoneda155.Name = "TxtMoneda155"
        Me.TxtMoneda155.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda155.TabIndex = 657
        Me.TxtMoneda155.Text = "TxtMoneda155"
        Me.TxtMoneda155.TxtMonedaBase = "0"
        Me.TxtMoneda155.TxtMonedaDecimales = ""
        '
        'TxtMoneda172
        '
        Me.TxtMoneda172.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda172.Location = New System.Drawing.Point(93, 208)
        Me.TxtMoneda172.Name = "TxtMoneda172"
        Me.TxtMoneda172.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda172.TabIndex = 18
        Me.TxtMoneda172.Text = "TxtMoneda172"
        Me.TxtMoneda172.TxtMonedaBase = "0"
        Me.TxtMoneda172.TxtMonedaDecimales = ""
        '
        'TxtMoneda173
        '
        Me.TxtMoneda173.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda173.Location = New System.Drawing.Point(93, 234)
        Me.TxtMoneda173.Name = "TxtMoneda173"
        Me.TxtMoneda173.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda173.TabIndex = 21
        Me.TxtMoneda173.Text = "TxtMoneda173"
        Me.TxtMoneda173.TxtMonedaBase = "0"
        Me.TxtMoneda173.TxtMonedaDecimales = ""
        '
        'TxtMoneda174
        '
        Me.TxtMoneda174.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda174.Location = New System.Drawing.Point(93, 182)
        Me.TxtMoneda174.Name = "TxtMoneda174"
        Me.TxtMoneda174.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda174.TabIndex = 15
        Me.TxtMoneda174.Text = "TxtMoneda174"
        Me.TxtMoneda174.TxtMonedaBase = "0"
        Me.TxtMoneda174.TxtMonedaDecimales = ""
        '
        'TxtMoneda175
        '
        Me.TxtMoneda175.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda175.Location = New System.Drawing.Point(93, 156)
        Me.TxtMoneda175.Name = "TxtMoneda175"
        Me.TxtMoneda175.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda175.TabIndex = 12
        Me.TxtMoneda175.Text = "TxtMoneda175"
        Me.TxtMoneda175.TxtMonedaBase = "0"
        Me.TxtMoneda175.TxtMonedaDecimales = ""
        '
        'TxtMoneda176
        '
        Me.TxtMoneda176.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda176.Location = New System.Drawing.Point(93, 130)
        Me.TxtMoneda176.Name = "TxtMoneda176"
        Me.TxtMoneda176.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda176.TabIndex = 9
        Me.TxtMoneda176.Text = "TxtMoneda176"
        Me.TxtMoneda176.TxtMonedaBase = "0"
        Me.TxtMoneda176.TxtMonedaDecimales = ""
        '
        'TxtMoneda177
        '
        Me.TxtMoneda177.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda177.Location = New System.Drawing.Point(93, 104)
        Me.TxtMoneda177.Name = "TxtMoneda177"
        Me.TxtMoneda177.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda177.TabIndex = 6
        Me.TxtMoneda177.Text = "TxtMoneda177"
        Me.TxtMoneda177.TxtMonedaBase = "0"
        Me.TxtMoneda177.TxtMonedaDecimales = ""
        '
        'TxtMoneda178
        '
        Me.TxtMoneda178.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda178.Location = New System.Drawing.Point(93, 80)
        Me.TxtMoneda178.Name = "TxtMoneda178"
        Me.TxtMoneda178.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda178.TabIndex = 3
        Me.TxtMoneda178.Text = "TxtMoneda178"
        Me.TxtMoneda178.TxtMonedaBase = "0"
        Me.TxtMoneda178.TxtMonedaDecimales = ""
        '
        'TxtMoneda165
        '
        Me.TxtMoneda165.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda165.Location = New System.Drawing.Point(899, 208)
        Me.TxtMoneda165.Name = "TxtMoneda165"
        Me.TxtMoneda165.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda165.TabIndex = 66
        Me.TxtMoneda165.Text = "TxtMoneda165"
        Me.TxtMoneda165.TxtMonedaBase = "0"
        Me.TxtMoneda165.TxtMonedaDecimales = ""
        '
        'TxtMoneda166
        '
        Me.TxtMoneda166.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda166.Location = New System.Drawing.Point(899, 234)
        Me.TxtMoneda166.Name = "TxtMoneda166"
        Me.TxtMoneda166.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda166.TabIndex = 69
        Me.TxtMoneda166.Text = "TxtMoneda166"
        Me.TxtMoneda166.TxtMonedaBase = "0"
        Me.TxtMoneda166.TxtMonedaDecimales = ""
        '
        'TxtMoneda167
        '
        Me.TxtMoneda167.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda167.Location = New System.Drawing.Point(899, 182)
        Me.TxtMoneda167.Name = "TxtMoneda167"
        Me.TxtMoneda167.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda167.TabIndex = 63
        Me.TxtMoneda167.Text = "TxtMoneda167"
        Me.TxtMoneda167.TxtMonedaBase = "0"
        Me.TxtMoneda167.TxtMonedaDecimales = ""
        '
        'TxtMoneda168
        '
        Me.TxtMoneda168.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda168.Location = New System.Drawing.Point(899, 156)
        Me.TxtMoneda168.Name = "TxtMoneda168"
        Me.TxtMoneda168.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda168.TabIndex = 60
        Me.TxtMoneda168.Text = "TxtMoneda168"
        Me.TxtMoneda168.TxtMonedaBase = "0"
        Me.TxtMoneda168.TxtMonedaDecimales = ""
        '
        'TxtMoneda169
        '
        Me.TxtMoneda169.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda169.Location = New System.Drawing.Point(899, 130)
        Me.TxtMoneda169.Name = "TxtMoneda169"
        Me.TxtMoneda169.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda169.TabIndex = 57
        Me.TxtMoneda169.Text = "TxtMoneda169"
        Me.TxtMoneda169.TxtMonedaBase = "0"
        Me.TxtMoneda169.TxtMonedaDecimales = ""
        '
        'TxtMoneda170
        '
        Me.TxtMoneda170.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda170.Location = New System.Drawing.Point(899, 104)
        Me.TxtMoneda170.Name = "TxtMoneda170"
        Me.TxtMoneda170.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda170.TabIndex = 54
        Me.TxtMoneda170.Text = "TxtMoneda170"
        Me.TxtMoneda170.TxtMonedaBase = "0"
        Me.TxtMoneda170.TxtMonedaDecimales = ""
        '
        'TxtMoneda171
        '
        Me.TxtMoneda171.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda171.Location = New System.Drawing.Point(899, 80)
        Me.TxtMoneda171.Name = "TxtMoneda171"
        Me.TxtMoneda171.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda171.TabIndex = 51
        Me.TxtMoneda171.Text = "TxtMoneda171"
        Me.TxtMoneda171.TxtMonedaBase = "0"
        Me.TxtMoneda171.TxtMonedaDecimales = ""
        '
        'TxtMoneda158
        '
        Me.TxtMoneda158.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda158.Location = New System.Drawing.Point(502, 208)
        Me.TxtMoneda158.Name = "TxtMoneda158"
        Me.TxtMoneda158.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda158.TabIndex = 42
        Me.TxtMoneda158.Text = "TxtMoneda158"
        Me.TxtMoneda158.TxtMonedaBase = "0"
        Me.TxtMoneda158.TxtMonedaDecimales = ""
        '
        'TxtMoneda159
        '
        Me.TxtMoneda159.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda159.Location = New System.Drawing.Point(502, 234)
        Me.TxtMoneda159.Name = "TxtMoneda159"
        Me.TxtMoneda159.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda159.TabIndex = 45
        Me.TxtMoneda159.Text = "TxtMoneda159"
        Me.TxtMoneda159.TxtMonedaBase = "0"
        Me.TxtMoneda159.TxtMonedaDecimales = ""
        '
        'TxtMoneda160
        '
        Me.TxtMoneda160.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda160.Location = New System.Drawing.Point(502, 182)
        Me.TxtMoneda160.Name = "TxtMoneda160"
        Me.TxtMoneda160.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda160.TabIndex = 39
        Me.TxtMoneda160.Text = "TxtMoneda160"
        Me.TxtMoneda160.TxtMonedaBase = "0"
        Me.TxtMoneda160.TxtMonedaDecimales = ""
        '
        'TxtMoneda161
        '
        Me.TxtMoneda161.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda161.Location = New System.Drawing.Point(502, 156)
        Me.TxtMoneda161.Name = "TxtMoneda161"
        Me.TxtMoneda161.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda161.TabIndex = 36
        Me.TxtMoneda161.Text = "TxtMoneda161"
        Me.TxtMoneda161.TxtMonedaBase = "0"
        Me.TxtMoneda161.TxtMonedaDecimales = ""
        '
        'TxtMoneda162
        '
        Me.TxtMoneda162.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda162.Location = New System.Drawing.Point(502, 130)
        Me.TxtMoneda162.Name = "TxtMoneda162"
        Me.TxtMoneda162.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda162.TabIndex = 33
        Me.TxtMoneda162.Text = "TxtMoneda162"
        Me.TxtMoneda162.TxtMonedaBase = "0"
        Me.TxtMoneda162.TxtMonedaDecimales = ""
        '
        'TxtMoneda163
        '
        Me.TxtMoneda163.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda163.Location = New System.Drawing.Point(502, 104)
        Me.TxtMoneda163.Name = "TxtMoneda163"
        Me.TxtMoneda163.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda163.TabIndex = 30
        Me.TxtMoneda163.Text = "TxtMoneda163"
        Me.TxtMoneda163.TxtMonedaBase = "0"
        Me.TxtMoneda163.TxtMonedaDecimales = ""
        '
        'TxtMoneda164
        '
        Me.TxtMoneda164.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda164.Location = New System.Drawing.Point(502, 80)
        Me.TxtMoneda164.Name = "TxtMoneda164"
        Me.TxtMoneda164.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda164.TabIndex = 27
        Me.TxtMoneda164.Text = "TxtMoneda164"
        Me.TxtMoneda164.TxtMonedaBase = "0"
        Me.TxtMoneda164.TxtMonedaDecimales = ""
        '
        'TxtMoneda151
        '
        Me.TxtMoneda151.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda151.Location = New System.Drawing.Point(536, 340)
        Me.TxtMoneda151.Name = "TxtMoneda151"
        Me.TxtMoneda151.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda151.TabIndex = 74
        Me.TxtMoneda151.Text = "TxtMoneda151"
        Me.TxtMoneda151.TxtMonedaBase = "0"
        Me.TxtMoneda151.TxtMonedaDecimales = ""
        '
        'Label134
        '
        Me.Label134.BackColor = System.Drawing.Color.Transparent
        Me.Label134.Location = New System.Drawing.Point(446, 338)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(82, 20)
        Me.Label134.TabIndex = 656
        Me.Label134.Text = "Vaso Largo"
        Me.Label134.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda152
        '
        Me.TxtMoneda152.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda152.Location = New System.Drawing.Point(622, 340)
        Me.TxtMoneda152.Name = "TxtMoneda152"
        Me.TxtMoneda152.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda152.TabIndex = 75
        Me.TxtMoneda152.Text = "TxtMoneda152"
        Me.TxtMoneda152.TxtMonedaBase = "0"
        Me.TxtMoneda152.TxtMonedaDecimales = ""
        '
        'TxtMoneda149
        '
        Me.TxtMoneda149.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda149.Location = New System.Drawing.Point(944, 340)
        Me.TxtMoneda149.Name = "TxtMoneda149"
        Me.TxtMoneda149.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda149.TabIndex = 77
        Me.TxtMoneda149.Text = "TxtMoneda149"
        Me.TxtMoneda149.TxtMonedaBase = "0"
        Me.TxtMoneda149.TxtMonedaDecimales = ""
        '
        'TxtMoneda150
        '
        Me.TxtMoneda150.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda150.Location = New System.Drawing.Point(944, 370)
        Me.TxtMoneda150.Name = "TxtMoneda150"
        Me.TxtMoneda150.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda150.TabIndex = 83
        Me.TxtMoneda150.Text = "TxtMoneda150"
        Me.TxtMoneda150.TxtMonedaBase = "0"
        Me.TxtMoneda150.TxtMonedaDecimales = ""
        '
        'TxtMoneda147
        '
        Me.TxtMoneda147.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda147.Location = New System.Drawing.Point(289, 340)
        Me.TxtMoneda147.Name = "TxtMoneda147"
        Me.TxtMoneda147.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda147.TabIndex = 73
        Me.TxtMoneda147.Text = "TxtMoneda147"
        Me.TxtMoneda147.TxtMonedaBase = "0"
        Me.TxtMoneda147.TxtMonedaDecimales = ""
        '
        'TxtMoneda148
        '
        Me.TxtMoneda148.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda148.Location = New System.Drawing.Point(622, 370)
        Me.TxtMoneda148.Name = "TxtMoneda148"
        Me.TxtMoneda148.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda148.TabIndex = 81
        Me.TxtMoneda148.Text = "TxtMoneda148"
        Me.TxtMoneda148.TxtMonedaBase = "0"
        Me.TxtMoneda148.TxtMonedaDecimales = ""
        '
        'TxtMoneda146
        '
        Me.TxtMoneda146.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda146.Location = New System.Drawing.Point(289, 370)
        Me.TxtMoneda146.Name = "TxtMoneda146"
        Me.TxtMoneda146.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda146.TabIndex = 79
        Me.TxtMoneda146.Text = "TxtMoneda146"
        Me.TxtMoneda146.TxtMonedaBase = "0"
        Me.TxtMoneda146.TxtMonedaDecimales = ""
        '
        'Label130
        '
        Me.Label130.BackColor = System.Drawing.Color.Transparent
        Me.Label130.Location = New System.Drawing.Point(1070, 22)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(146, 23)
        Me.Label130.TabIndex = 645
        Me.Label130.Text = "Precio Unitario"
        Me.Label130.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label129
        '
        Me.Label129.BackColor = System.Drawing.Color.Transparent
        Me.Label129.Location = New System.Drawing.Point(673, 22)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(146, 23)
        Me.Label129.TabIndex = 644
        Me.Label129.Text = "Precio Unitario"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label128
        '
        Me.Label128.BackColor = System.Drawing.Color.Transparent
        Me.Label128.Location = New System.Drawing.Point(265, 22)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(133, 23)
        Me.Label128.TabIndex = 643
        Me.Label128.Text = "Precio Unitario"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda137
        '
        Me.TxtMoneda137.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda137.Location = New System.Drawing.Point(1073, 54)
        Me.TxtMoneda137.Name = "TxtMoneda137"
        Me.TxtMoneda137.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda137.TabIndex = 50
        Me.TxtMoneda137.Text = "TxtMoneda137"
        Me.TxtMoneda137.TxtMonedaBase = "0"
        Me.TxtMoneda137.TxtMonedaDecimales = ""
        '
        'TxtMoneda138
        '
        Me.TxtMoneda138.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda138.Location = New System.Drawing.Point(1073, 80)
        Me.TxtMoneda138.Name = "TxtMoneda138"
        Me.TxtMoneda138.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda138.TabIndex = 53
        Me.TxtMoneda138.Text = "TxtMoneda138"
        Me.TxtMoneda138.TxtMonedaBase = "0"
        Me.TxtMoneda138.TxtMonedaDecimales = ""
        '
        'TxtMoneda139
        '
        Me.TxtMoneda139.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda139.Location = New System.Drawing.Point(1073, 104)
        Me.TxtMoneda139.Name = "TxtMoneda139"
        Me.TxtMoneda139.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda139.TabIndex = 56
        Me.TxtMoneda139.Text = "TxtMoneda139"
        Me.TxtMoneda139.TxtMonedaBase = "0"
        Me.TxtMoneda139.TxtMonedaDecimales = ""
        '
        'TxtMoneda140
        '
        Me.TxtMoneda140.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda140.Location = New System.Drawing.Point(1073, 130)
        Me.TxtMoneda140.Name = "TxtMoneda140"
        Me.TxtMoneda140.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda140.TabIndex = 59
        Me.TxtMoneda140.Text = "TxtMoneda140"
        Me.TxtMoneda140.TxtMonedaBase = "0"
        Me.TxtMoneda140.TxtMonedaDecimales = ""
        '
        'TxtMoneda141
        '
        Me.TxtMoneda141.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda141.Location = New System.Drawing.Point(1073, 156)
        Me.TxtMoneda141.Name = "TxtMoneda141"
        Me.TxtMoneda141.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda141.TabIndex = 62
        Me.TxtMoneda141.Text = "TxtMoneda141"
        Me.TxtMoneda141.TxtMonedaBase = "0"
        Me.TxtMoneda141.TxtMonedaDecimales = ""
        '
        'TxtMoneda142
        '
        Me.TxtMoneda142.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda142.Location = New System.Drawing.Point(1073, 182)
        Me.TxtMoneda142.Name = "TxtMoneda142"
        Me.TxtMoneda142.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda142.TabIndex = 65
        Me.TxtMoneda142.Text = "TxtMoneda142"
        Me.TxtMoneda142.TxtMonedaBase = "0"
        Me.TxtMoneda142.TxtMonedaDecimales = ""
        '
        'TxtMoneda143
        '
        Me.TxtMoneda143.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda143.Location = New System.Drawing.Point(1073, 208)
        Me.TxtMoneda143.Name = "TxtMoneda143"
        Me.TxtMoneda143.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda143.TabIndex = 68
    End Sub

#End Region

End Class
End Namespace
