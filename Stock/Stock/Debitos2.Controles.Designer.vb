Namespace Stock
Partial Class Debitos2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.Copiar2 = New System.Windows.Forms.PictureBox()
        Me.Copiar1 = New System.Windows.Forms.PictureBox()
        Me.Zoom2 = New System.Windows.Forms.PictureBox()
        Me.Zoom1 = New System.Windows.Forms.PictureBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Nuevo2 = New System.Windows.Forms.PictureBox()
        Me.Nuevo1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblPedido = New System.Windows.Forms.Label()
        Me.TxtMoneda22 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda23 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtMoneda31 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtMoneda30 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtMoneda29 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda28 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtMoneda26 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtMoneda21 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Linea5 = New System.Windows.Forms.Label()
        Me.Linea3 = New System.Windows.Forms.Label()
        Me.Linea4 = New System.Windows.Forms.Label()
        Me.Linea6 = New System.Windows.Forms.Label()
        Me.Linea1 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Linea2 = New System.Windows.Forms.Label()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.TxtMonedaTemp3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMonedaTemp = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.txtFocus = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rbCotizacion1Venta = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion1Compra = New System.Windows.Forms.RadioButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbCotizacion2Venta = New System.Windows.Forms.RadioButton()
        Me.rbCotizacion2Compra = New System.Windows.Forms.RadioButton()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda24 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.btAceptar = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.textfocus2 = New System.Windows.Forms.TextBox()
        Me.DgCuotas = New System.Windows.Forms.DataGrid()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TxtMoneda35 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda25 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label44 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ConsultaCli = New System.Windows.Forms.Button()
        Me.ConsultaPro = New System.Windows.Forms.Button()
        Me.cmdPedido = New System.Windows.Forms.Button()
        Me.cmdImpBorrador = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdAnular = New System.Windows.Forms.Button()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.TxtMoneda27 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TextBox43 = New System.Windows.Forms.TextBox()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.dgMaquina = New System.Windows.Forms.DataGridView()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.dgMaquinas = New System.Windows.Forms.DataGrid()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.TxtMoneda111 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda112 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda113 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda114 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda115 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda116 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda117 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda118 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda119 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda120 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda121 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda122 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda123 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda124 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda125 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda126 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda127 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label94 = New System.Windows.Forms.Label()
        Me.TxtMoneda128 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda93 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda94 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda95 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda96 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda97 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda98 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda99 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda100 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda101 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda102 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda103 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda104 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda105 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda106 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda107 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda108 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda109 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label93 = New System.Windows.Forms.Label()
        Me.TxtMoneda110 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda91 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda92 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda83 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda84 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda85 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda86 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda87 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda88 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda89 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda90 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda82 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda81 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda80 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda79 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda78 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda65 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda64 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TxtMoneda63 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox46 = New System.Windows.Forms.TextBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.TxtMoneda51 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label88 = New System.Windows.Forms.Label()
        Me.lblDescripSuc = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtNumSucursal = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.btncargarmora = New System.Windows.Forms.Button()
        Me.panelmora = New System.Windows.Forms.Panel()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox50 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda207 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda206 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda205 = New TxtMoneda.TxtMoneda(Me.components)
        Me.btncancelarmora = New System.Windows.Forms.Button()
        Me.btnconfirmarmora = New System.Windows.Forms.Button()
        Me.dgdetallemora = New System.Windows.Forms.DataGridView()
        Me.txtdescripcionmora = New System.Windows.Forms.TextBox()
        Me.txtcodigomora = New System.Windows.Forms.TextBox()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.TxtMoneda197 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda198 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda199 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda200 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda201 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda202 = New TxtMoneda.TxtMoneda(Me.components)
        Me.lblCorreo = New System.Windows.Forms.Label()
        Me.TxtMoneda203 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda204 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda189 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda190 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda191 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda192 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda193 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda194 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda195 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda196 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda153 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda183 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda184 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda185 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda186 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda187 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda188 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda145 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.TxtMoneda61 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label158 = New System.Windows.Forms.Label()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.TxtMoneda181 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label154 = New System.Windows.Forms.Label()
        Me.TxtMoneda182 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda179 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label153 = New System.Windows.Forms.Label()
        Me.TxtMoneda180 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda156 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label152 = New System.Windows.Forms.Label()
        Me.TxtMoneda157 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda154 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label151 = New System.Windows.Forms.Label()
        Me.TxtMoneda155 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda172 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda173 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda174 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda175 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda176 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda177 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda178 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda165 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda166 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda167 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda168 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda169 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda170 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda171 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda158 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda159 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda160 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda161 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda162 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda163 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda164 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda151 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label134 = New System.Windows.Forms.Label()
        Me.TxtMoneda152 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda149 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda150 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda147 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda148 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda146 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label130 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.TxtMoneda137 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda138 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda139 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda140 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda141 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda142 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda143 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda144 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda129 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda130 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda131 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda132 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda133 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda134 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda135 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda136 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda70 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda71 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda72 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda73 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda74 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda75 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda76 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda77 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TxtMoneda50 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda48 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda49 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda46 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda47 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TxtMoneda62 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda39 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda40 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda41 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda42 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda43 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda44 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda45 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda38 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda37 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda36 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda34 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda33 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TxtMoneda54 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda55 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda56 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda57 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda58 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda59 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda60 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda53 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda66 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda67 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda68 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda69 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtMoneda52 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.TextBox44 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.TextBox45 = New System.Windows.Forms.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.rbDeposito = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TextBox47 = New System.Windows.Forms.TextBox()
        Me.TextBox48 = New System.Windows.Forms.TextBox()
        Me.TextBox49 = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.Email = New System.Windows.Forms.Label()
        Me.txtEmailSet = New System.Windows.Forms.TextBox()
        Me.txtEmail2 = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtRuc = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtWhatsapp = New System.Windows.Forms.TextBox()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.txtbcocliente = New System.Windows.Forms.TextBox()
        Me.DsBalance = New DsBalance()
        Me.CabeceraBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.Borrar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Borrar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Copiar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Zoom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Volcar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nuevo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgCuotas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.dgMaquina, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMaquinas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.panelmora.SuspendLayout()
        CType(Me.dgdetallemora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DsBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CabeceraBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Label2
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(-8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "tipo comprobante"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TextBox3
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(176, 40)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(96, 20)
        Me.TextBox3.TabIndex = 0
        Me.TextBox3.Text = "TEXTBOX3"
        'Label6
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label7
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(16, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 23)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'GroupBox1
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Borrar2)
        Me.GroupBox1.Controls.Add(Me.Borrar1)
        Me.GroupBox1.Controls.Add(Me.Copiar2)
        Me.GroupBox1.Controls.Add(Me.Copiar1)
        Me.GroupBox1.Controls.Add(Me.Zoom2)
        Me.GroupBox1.Controls.Add(Me.Zoom1)
        Me.GroupBox1.Controls.Add(Me.Volcar2)
        Me.GroupBox1.Controls.Add(Me.Volcar1)
        Me.GroupBox1.Controls.Add(Me.Nuevo2)
        Me.GroupBox1.Controls.Add(Me.Nuevo1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblPedido)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda22)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda23)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda31)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.TextBox23)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda30)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda29)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda28)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.TextBox21)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.TextBox20)
        Me.GroupBox1.Controls.Add(Me.TextBox19)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.TextBox18)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda26)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda21)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda20)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda19)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda18)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda15)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda8)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda7)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda6)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda5)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda4)
        Me.GroupBox1.Controls.Add(Me.TxtMoneda3)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Linea5)
        Me.GroupBox1.Controls.Add(Me.Linea3)
        Me.GroupBox1.Controls.Add(Me.Linea4)
        Me.GroupBox1.Controls.Add(Me.Linea6)
        Me.GroupBox1.Controls.Add(Me.Linea1)
        Me.GroupBox1.Controls.Add(Me.TextBox10)
        Me.GroupBox1.Controls.Add(Me.TextBox9)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Linea2)
        Me.GroupBox1.Controls.Add(Me.dgDetalle)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaTemp3)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaTemp2)
        Me.GroupBox1.Controls.Add(Me.TxtMonedaTemp)
        Me.GroupBox1.Controls.Add(Me.TextBox11)
        Me.GroupBox1.Controls.Add(Me.TextBox12)
        Me.GroupBox1.Controls.Add(Me.TextBox16)
        Me.GroupBox1.Controls.Add(Me.TextBox15)
        Me.GroupBox1.Controls.Add(Me.txtFocus)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.TextBox14)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1238, 580)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        'Borrar2
        Me.Borrar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar2.Location = New System.Drawing.Point(1206, 328)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(25, 24)
        Me.Borrar2.TabIndex = 527
        Me.Borrar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Borrar2, "Eliminar Detalle")
        'Borrar1
        Me.Borrar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Borrar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Borrar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Borrar1.Location = New System.Drawing.Point(1206, 328)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(25, 24)
        Me.Borrar1.TabIndex = 526
        Me.Borrar1.TabStop = False
        'Copiar2
        Me.Copiar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Copiar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar2.Location = New System.Drawing.Point(1206, 304)
        Me.Copiar2.Name = "Copiar2"
        Me.Copiar2.Size = New System.Drawing.Size(25, 24)
        Me.Copiar2.TabIndex = 525
        Me.Copiar2.TabStop = False
        'Copiar1
        Me.Copiar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Copiar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Copiar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Copiar1.Location = New System.Drawing.Point(1206, 304)
        Me.Copiar1.Name = "Copiar1"
        Me.Copiar1.Size = New System.Drawing.Size(25, 24)
        Me.Copiar1.TabIndex = 524
        Me.Copiar1.TabStop = False
        'Zoom2
        Me.Zoom2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zoom2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom2.Location = New System.Drawing.Point(1206, 280)
        Me.Zoom2.Name = "Zoom2"
        Me.Zoom2.Size = New System.Drawing.Size(25, 24)
        Me.Zoom2.TabIndex = 523
        Me.Zoom2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Zoom2, "Buscar Productos")
        'Zoom1
        Me.Zoom1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zoom1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Zoom1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zoom1.Location = New System.Drawing.Point(1206, 280)
        Me.Zoom1.Name = "Zoom1"
        Me.Zoom1.Size = New System.Drawing.Size(25, 24)
        Me.Zoom1.TabIndex = 522
        Me.Zoom1.TabStop = False
        'Volcar2
        Me.Volcar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar2.Location = New System.Drawing.Point(1206, 256)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(25, 24)
        Me.Volcar2.TabIndex = 521
        Me.Volcar2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Volcar2, "Agregar detalle")
        'Volcar1
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Location = New System.Drawing.Point(1206, 256)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 24)
        Me.Volcar1.TabIndex = 520
        Me.Volcar1.TabStop = False
        'Nuevo2
        Me.Nuevo2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Nuevo2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo2.Location = New System.Drawing.Point(1206, 232)
        Me.Nuevo2.Name = "Nuevo2"
        Me.Nuevo2.Size = New System.Drawing.Size(25, 24)
        Me.Nuevo2.TabIndex = 519
        Me.Nuevo2.TabStop = False
        Me.Nuevo2.Visible = False
        'Nuevo1
        Me.Nuevo1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Nuevo1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Nuevo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Nuevo1.Location = New System.Drawing.Point(1206, 232)
        Me.Nuevo1.Name = "Nuevo1"
        Me.Nuevo1.Size = New System.Drawing.Size(25, 25)
        Me.Nuevo1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Nuevo1.TabIndex = 518
        Me.Nuevo1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Nuevo1, "Nuevo Detalle")
        'Button1
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(1022, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(208, 32)
        Me.Button1.TabIndex = 517
        Me.Button1.Text = "<<F6>> Extracto del Cliente   "
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button1, "Modificar un Comprobante")
        Me.Button1.UseVisualStyleBackColor = False
        'lblPedido
        Me.lblPedido.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPedido.BackColor = System.Drawing.Color.White
        Me.lblPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPedido.ForeColor = System.Drawing.Color.IndianRed
        Me.lblPedido.Location = New System.Drawing.Point(8, 551)
        Me.lblPedido.Name = "lblPedido"
        Me.lblPedido.Size = New System.Drawing.Size(606, 24)
        Me.lblPedido.TabIndex = 516
        Me.lblPedido.Text = "F10 - FACTURAR PEDIDO"
        Me.lblPedido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxtMoneda22
        Me.TxtMoneda22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda22.Location = New System.Drawing.Point(696, 224)
        Me.TxtMoneda22.Name = "TxtMoneda22"
        Me.TxtMoneda22.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda22.TabIndex = 473
        Me.TxtMoneda22.Text = "TxtMoneda22"
        Me.TxtMoneda22.TxtMonedaBase = "0"
        Me.TxtMoneda22.TxtMonedaDecimales = Nothing
        'TxtMoneda23
        Me.TxtMoneda23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda23.Location = New System.Drawing.Point(696, 248)
        Me.TxtMoneda23.Name = "TxtMoneda23"
        Me.TxtMoneda23.Size = New System.Drawing.Size(72, 20)
        Me.TxtMoneda23.TabIndex = 474
        Me.TxtMoneda23.Text = "TxtMoneda23"
        Me.TxtMoneda23.TxtMonedaBase = "0"
        Me.TxtMoneda23.TxtMonedaDecimales = Nothing
        'Label49
        Me.Label49.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Location = New System.Drawing.Point(1157, 168)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(40, 23)
        Me.Label49.TabIndex = 515
        Me.Label49.Text = "Exist."
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label12
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(982, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 23)
        Me.Label12.TabIndex = 442
        Me.Label12.Text = "Exenta"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label11
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(894, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 23)
        Me.Label11.TabIndex = 441
        Me.Label11.Text = "Precio"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxtMoneda31
        Me.TxtMoneda31.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda31.Location = New System.Drawing.Point(1157, 192)
        Me.TxtMoneda31.Name = "TxtMoneda31"
        Me.TxtMoneda31.ReadOnly = True
        Me.TxtMoneda31.Size = New System.Drawing.Size(40, 20)
        Me.TxtMoneda31.TabIndex = 514
        Me.TxtMoneda31.Text = "TxtMoneda31"
        Me.TxtMoneda31.TxtMonedaBase = "0"
        Me.TxtMoneda31.TxtMonedaDecimales = Nothing
        'Label38
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(852, 168)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(43, 23)
        Me.Label38.TabIndex = 504
        Me.Label38.Text = "%Com."
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label41
        Me.Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(1070, 136)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(168, 23)
        Me.Label41.TabIndex = 510
        Me.Label41.Text = "Label41"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TextBox23
        Me.TextBox23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox23.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox23.Location = New System.Drawing.Point(982, 137)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(80, 20)
        Me.TextBox23.TabIndex = 509
        Me.TextBox23.Text = "TEXTBOX23"
        'Label40
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Location = New System.Drawing.Point(894, 136)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(80, 23)
        Me.Label40.TabIndex = 508
        Me.Label40.Text = "Repartidor"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Label39
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(1070, 112)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(168, 23)
        Me.Label39.TabIndex = 507
        Me.Label39.Text = "Label39"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'TxtMoneda30
        Me.TxtMoneda30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda30.Location = New System.Drawing.Point(852, 192)
        Me.TxtMoneda30.MaxLength = 3
        Me.TxtMoneda30.Name = "TxtMoneda30"
        Me.TxtMoneda30.Size = New System.Drawing.Size(43, 20)
        Me.TxtMoneda30.TabIndex = 506
        Me.TxtMoneda30.Text = "TxtMoneda30"
        Me.TxtMoneda30.TxtMonedaBase = "0"
        Me.TxtMoneda30.TxtMonedaDecimales = Nothing
        'Label30
        Me.Label30.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(804, 168)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 23)
        Me.Label30.TabIndex = 505
        Me.Label30.Text = "%Desc."
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TxtMoneda29
        Me.TxtMoneda29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda29.Location = New System.Drawing.Point(804, 192)
        Me.TxtMoneda29.MaxLength = 3
        Me.TxtMoneda29.Name = "TxtMoneda29"
        Me.TxtMoneda29.Size = New System.Drawing.Size(48, 20)
        Me.TxtMoneda29.TabIndex = 503
        Me.TxtMoneda29.Text = "TxtMoneda29"
        Me.TxtMoneda29.TxtMonedaBase = "0"
        Me.TxtMoneda29.TxtMonedaDecimales = Nothing
        'TxtMoneda28
        Me.TxtMoneda28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda28.Location = New System.Drawing.Point(736, 8)
        Me.TxtMoneda28.Name = "TxtMoneda28"
        Me.TxtMoneda28.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda28.TabIndex = 502
        Me.TxtMoneda28.Text = "TxtMoneda28"
        Me.TxtMoneda28.TxtMonedaBase = "0"
        Me.TxtMoneda28.TxtMonedaDecimales = Nothing
        'Label37
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(894, 112)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(80, 23)
        Me.Label37.TabIndex = 501
        Me.Label37.Text = "Lista de Precio"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'TextBox21
        Me.TextBox21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox21.Location = New System.Drawing.Point(982, 113)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = True
        Me.TextBox21.Size = New System.Drawing.Size(80, 20)
        Me.TextBox21.TabIndex = 0
        Me.TextBox21.Text = "TEXTBOX21"
        'Label36
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(1070, 88)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(192, 23)
        Me.Label36.TabIndex = 499
        Me.Label36.Text = "Label36"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()

    End Sub

End Class
End Namespace
