Namespace stock
''' <summary>
''' The core of the Cliente screen (Archivos > Cliente) on SentClientes.Clientes: the company's
''' customers to move through, their data on the screen's panels, and new, change, save, cancel,
''' delete and search. The codes of other tables are typed by their number; the box's Tag holds the
''' code and its label the description.
''' </summary>
Partial Public Class Cliente
    Private ReadOnly datos As New SentClientes.Clientes
    Private CargarDatos As Boolean = True
    Private dtCodigo As New DataTable("CODIGO")
    ''' <summary>The credit limit that the customer had when shown, which a change logs.</summary>
    Private limiteAnterior As String = "0"

    ''' <summary>
    ''' The boxes of codes: the box, its description's label, the table, and the table's suffix of
    ''' its COD/NUM/DES columns, which the customer's row repeats.
    ''' </summary>
    Private Function Codigos() As Object()()
        Return New Object()() {
            New Object() {TextBox19, Label74, "TIPOCLIENTE", "TIPOCLIENTE"}, New Object() {TextBox6, Label24, "TIPOLISTA", "LISTA"},
            New Object() {TextBox13, Label14, "COBRADOR", "COBRADOR"}, New Object() {TextBox14, Label21, "VENDEDOR", "VENDEDOR"},
            New Object() {TextBox21, Label40, "SUCURSAL", "SUCURSAL"}, New Object() {TextBox22, Label43, "ZONA", "ZONA"},
            New Object() {TextBox23, Label45, "CHOFERES", "CHOFER"}, New Object() {TextBox24, Label47, "RUTAS", "RUTA"},
            New Object() {TextBox25, Label49, "RUBROCLIENTE", "RUBROCLIENTE"}}
    End Function

    ''' <summary>
    ''' The boxes of the customer's own data and their columns.
    ''' </summary>
    Private Function Textos() As Object()()
        Return New Object()() {
            New Object() {TextBox1, "NUMCLIENTE"}, New Object() {TextBox2, "NOMBRE"}, New Object() {TextBox3, "APELLIDO"}, New Object() {TextBox4, "NUMCEDULA"},
            New Object() {TextBox5, "RUC"}, New Object() {TextBox17, "DIRECCION"}, New Object() {TextBox7, "DIRENVIO"}, New Object() {TextBox8, "CELULAR"},
            New Object() {TextBox12, "TELEFONO"}, New Object() {TextBox9, "FAX"}, New Object() {TextBox10, "EMAIL"}, New Object() {TextBox11, "WEB"},
            New Object() {TextBox16, "CONDICIONVENTA"}, New Object() {TextBox20, "OBSERVACION"}, New Object() {TextBox15, "BARRIO"}, New Object() {txtEmail2, "EMAIL2"},
            New Object() {txtEmailSet, "EMAILSET"}, New Object() {txtNroCasa, "NROCASA"}, New Object() {TextBox26, "SECUENCIA"}, New Object() {Fecha1, "FECHAINGRESO"},
            New Object() {Fecha2, "FECHANACIMIENTO"}, New Object() {Txtciudadset, "DESCIUDADDE"}}
    End Function

    Private Function Marcas() As Object()()
        Return New Object()() {
            New Object() {CheckBox1, "EXENTO"}, New Object() {CheckBox3, "ESTADOCLIENTE"}, New Object() {CheckBox4, "TIPOCLIENTE"}, New Object() {CheckBox5, "MAYORISTA"},
            New Object() {CheckDescuento, "DESCUENTOPERMISO"}, New Object() {CheckBox6, "LUNES"}, New Object() {CheckBox7, "MARTES"}, New Object() {CheckBox8, "MIERCOLES"},
            New Object() {CheckBox9, "JUEVES"}, New Object() {CheckBox10, "VIERNES"}, New Object() {CheckBox11, "SABADO"}, New Object() {CheckBox12, "DOMINGO"},
            New Object() {Chk_juridica, "JURIDICA"}}
    End Function

    Private Sub Cliente_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        sentFuncion = New Funcion.Funcion
        AddHandler KeyPress, AddressOf Salir
        KeyPreview = True
        For Each codigo In Codigos()
            AddHandler CType(codigo(0), TextBox).Validated, AddressOf Codigo_Validated
        Next
        Lista(FlatComboBox1, New SentZona.Zona().Ciudades(EmpCodigo))
        Lista(ComboBox1, SentTablas.Consulta.Tabla("SELECT CODIDENTIFICACION AS CODIGO, RTRIM(DESCRIPCION) AS DESCRIPCION FROM TIPOIDENTIFICACION ORDER BY CODIDENTIFICACION"))
        Lista(ComboBox2, SentTablas.Consulta.Tabla("SELECT CODTIPOOPERACIONDE AS CODIGO, RTRIM(DESTIPOOPERACIONDE) AS DESCRIPCION FROM TIPOOPERACIONDE ORDER BY CODTIPOOPERACIONDE"))
        AsignarEventos(Me)
        Panel(Panel0)
        Limpiar()
        HabilitarBotones()
        VerificarDatos()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Escape closes the screen (KeyPreview is on).
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Shared Sub Lista(ByVal combo As ComboBox, ByVal tabla As DataTable)
        combo.DataSource = tabla
        combo.ValueMember = "CODIGO"
        combo.DisplayMember = "DESCRIPCION"
        combo.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The buttons of the panels show one panel of the customer's data at a time.
    ''' </summary>
    Private Sub Panel(ByVal visible As Panel)
        For Each p As Panel In New Panel() {Panel0, Panel1, Panel2, Panel3, Panel4, Panel5}
            p.Visible = p Is visible
        Next
    End Sub

    ''' <summary>Each button shows its own panel, in the designer's order (as its copy ClienteSimple).</summary>
    Private Sub Paneles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVistaPrevia.Click, cmdIdentificacion.Click, cmdUbicacion.Click, cmdVentas.Click,
        cmdObservacion.Click, cmddatosctacte.Click
        Panel({Panel0, Panel1, Panel2, Panel3, Panel4, Panel5}(Array.IndexOf(New Object() {cmdVistaPrevia, cmdIdentificacion, cmdUbicacion, cmdVentas, cmdObservacion, cmddatosctacte}, sender)))
    End Sub

    Private Sub HabilitarBotones()
        Habilitar(True)
    End Sub

    Private Sub DeshabilitarBotones()
        Habilitar(False)
    End Sub

    ''' <summary>
    ''' Browsing (True): Grabar and Cancelar off and the rest on; editing is the opposite.
    ''' </summary>
    Private Sub Habilitar(ByVal navegar As Boolean)
        For Each b As Control In New Control() {cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdReporte}
            b.Enabled = navegar
        Next
        cmdGrabar.Enabled = Not navegar
        cmdCancelar.Enabled = Not navegar
    End Sub

    Private Sub Limpiar()
        TextBox1.Tag = 0
        For Each campo In Textos()
            CType(campo(0), Control).Text = ""
        Next
        For Each codigo In Codigos()
            CType(codigo(0), Control).Text = ""
            CType(codigo(0), Control).Tag = 0
            CType(codigo(1), Control).Text = ""
        Next
        For Each marca In Marcas()
            CType(marca(0), CheckBox).Checked = False
        Next
        For Each importe As TxtMoneda.TxtMoneda In New TxtMoneda.TxtMoneda() {TxtMoneda1, TxtMoneda2, TxtMoneda3}
            importe.TextoSQL("0")
        Next
        TextBox18.Tag = 0
        TxtConta1.Text = ""
        TxtConta1.Tag = 0
        Label31.Text = ""
        Txtciudadset.Tag = 0
        For Each combo As ComboBox In New ComboBox() {FlatComboBox1, ComboBox1, ComboBox2}
            combo.SelectedIndex = -1
        Next
    End Sub

    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo = datos.DsRecorrerCodigo(EmpCodigo).Copy()
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Mover(ByVal posicion As Integer)
        VerificarDatos()
        BindingContext(dtCodigo).Position = posicion
        AsignarDataBinds()
    End Sub

    Private Sub AsignarDataBinds()
        Limpiar()
        If dtCodigo.Rows.Count > 0 AndAlso BindingContext(dtCodigo).Position >= 0 Then
            AsignarDataBindsBuscar(CLng(dtCodigo.Rows(BindingContext(dtCodigo).Position)("CODCLIENTE")))
        End If
    End Sub

    ''' <summary>
    ''' The customer's row in the screen's boxes.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal codigo As Long)
        Dim dt As DataTable = datos.DsRecorrerDescripcion(codigo)
        If dt.Rows.Count = 0 Then Exit Sub
        Dim fila As DataRow = dt.Rows(0)
        TextBox1.Tag = codigo
        For Each campo In Textos()
            CType(campo(0), Control).Text = fila(CStr(campo(1))).ToString.Trim
        Next
        For Each c In Codigos()
            CType(c(0), Control).Tag = Val(fila("COD" & CStr(c(3))).ToString)
            CType(c(0), Control).Text = fila("NUM" & CStr(c(3))).ToString
            CType(c(1), Control).Text = fila("DES" & CStr(c(3))).ToString
        Next
        For Each marca In Marcas()
            CType(marca(0), CheckBox).Checked = Val(fila(CStr(marca(1))).ToString) <> 0
        Next
        TxtMoneda1.TextoSQL(fila("CREDITO").ToString)
        limiteAnterior = TxtMoneda1.TxtMonedaBase
        TxtMoneda2.TextoSQL(fila("VENCIMIENTO").ToString)
        TxtMoneda3.TextoSQL(fila("PORCENTAJE").ToString)
        TxtConta1.Tag = fila("CUENTACLIENTE")
        TxtConta1.SetText(fila("NUMPLANCUENTACLIENTE").ToString)
        Label31.Text = fila("DESPLANCUENTACLIENTE").ToString
        Txtciudadset.Tag = fila("CIUDADDE")
        FlatComboBox1.SelectedValue = fila("CODCIUDAD")
        ComboBox1.SelectedValue = fila("TIPOIDENTIFICACION")
        ComboBox2.SelectedValue = fila("TIPOOPERACION")
    End Sub

    ''' <summary>
    ''' A number typed in a box of codes: its code in the Tag and its description in the label, or
    ''' the message that it does not exist.
    ''' </summary>
    Private Sub Codigo_Validated(ByVal sender As Object, ByVal e As EventArgs)
        For Each c In Codigos()
            If c(0) Is sender Then
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, CType(c(0), Control), CType(c(1), Control), "COD" & CStr(c(3)), CStr(c(2)),
                                                                       "DES" & CStr(c(3)), "NUM" & CStr(c(3)), EmpCodigo))
            End If
        Next
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtConta1.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo)
        If Val(TxtConta1.Tag) = 0 Then
            Label31.Text = ""
            If TxtConta1.Cuenta <> "0" Then Mensaje("Código no existe")
        Else
            Label31.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
        End If
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click
        Mover(0)
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click
        Mover(BindingContext(dtCodigo).Position - 1)
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click
        Mover(BindingContext(dtCodigo).Position + 1)
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click
        Mover(BindingContext(dtCodigo).Count - 1)
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBuscar.Click
        Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
        If Campo_clave_tablas <> "" AndAlso Campo_clave_tablas <> "0" Then
            Limpiar()
            AsignarDataBindsBuscar(CLng(Val(Campo_clave_tablas)))
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuevo.Click
        Limpiar()
        DeshabilitarBotones()
        Fecha1.FechaDate = Today
        TextBox1.Text = datos.UltimoNumero(EmpCodigo)
        Panel(Panel0)
        TextBox1.Focus()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdModificar.Click
        If Val(TextBox1.Tag) = 0 Then Exit Sub
        ' The number stays: the change is made on the key in TextBox1.Tag.
        TextBox1.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."
        TextBox2.Focus()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancelar.Click
        TextBox1.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
    End Sub

    ''' <summary>
    ''' Saves the customer: its number, a name or surname, its type, list, zone and an identity
    ''' (DNI or RUC) are required, and a new customer's number must be free.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGrabar.Click
        If TextBox1.Text.Trim = "" Then Mensaje("Ingrese un código") : TextBox1.Focus() : Exit Sub
        If TextBox2.Text.Trim = "" And TextBox3.Text.Trim = "" Then Mensaje("Ingrese un Nombre o un Apellido") : TextBox2.Focus() : Exit Sub
        If Val(TextBox19.Tag) = 0 Then Mensaje("Ingrese un Tipo de Cliente") : Panel(Panel0) : TextBox19.Focus() : Exit Sub
        If Val(TextBox6.Tag) = 0 Then Mensaje("Ingrese un Tipo de Lista de Precios") : Panel(Panel0) : TextBox6.Focus() : Exit Sub
        If TextBox4.Text.Trim = "" And TextBox5.Text.Trim = "" Then Mensaje("Ingrese un DNI o un RUC") : Panel(Panel1) : TextBox4.Focus() : Exit Sub
        If Val(TextBox22.Tag) = 0 Then Mensaje("Asigne una Zona") : Panel(Panel2) : TextBox22.Focus() : Exit Sub
        Dim nuevo As Boolean = cmdGrabar.Text = "&Grabar"
        If nuevo AndAlso sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox1.Text, EmpCodigo) > 0 Then
            Mensaje("Código de Cliente ya existe...") : TextBox1.Focus() : Exit Sub
        End If
        Dim grabado As Boolean
        If nuevo Then
            grabado = datos.Insertar(TextBox1.Text, TextBox2.Text, TextBox3.Text, Val(TextBox19.Tag), Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Text, TextBox5.Text,
                                     Tildado(CheckBox1), Tildado(CheckBox3), Tildado(CheckBox4), TextBox17.Text, TextBox7.Text, FlatComboBox1.SelectedValue & "", TextBox12.Text,
                                     TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox13.Tag & "", TextBox14.Tag & "", TextBox18.Tag & "",
                                     TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtConta1.Tag & "", TextBox16.Text, TextBox20.Text,
                                     TextBox21.Tag & "", TextBox6.Tag & "", TextBox22.Tag & "", TextBox15.Text, TextBox23.Tag & "", UsuCodigo, EmpCodigo, TextBox24.Tag & "",
                                     TextBox25.Tag & "", CShort(Tildado(CheckBox5)), CShort(Tildado(CheckDescuento)), TextBox26.Text, Tildado(CheckBox6), Tildado(CheckBox7),
                                     Tildado(CheckBox8), Tildado(CheckBox9), Tildado(CheckBox10), Tildado(CheckBox11), Tildado(CheckBox12), ComboBox1.SelectedValue & "",
                                     ComboBox2.SelectedValue & "", txtEmail2.Text.Trim, txtEmailSet.Text.Trim, txtNroCasa.Text.Trim, Txtciudadset.Tag & "", CByte(Tildado(Chk_juridica)))
        Else
            grabado = datos.Modificar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, TextBox3.Text, Val(TextBox19.Tag), Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox4.Text,
                                      TextBox5.Text, Tildado(CheckBox1), Tildado(CheckBox3), Tildado(CheckBox4), TextBox17.Text, TextBox7.Text, FlatComboBox1.SelectedValue & "", TextBox12.Text,
                                      TextBox8.Text, TextBox9.Text, TextBox10.Text, TextBox11.Text, TextBox13.Tag & "", TextBox14.Tag & "", TextBox18.Tag & "",
                                      TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtConta1.Tag & "", TextBox16.Text, TextBox20.Text,
                                      TextBox21.Tag & "", TextBox6.Tag & "", TextBox22.Tag & "", TextBox15.Text, TextBox23.Tag & "", UsuCodigo, EmpCodigo, TextBox24.Tag & "",
                                      TextBox25.Tag & "", CShort(Tildado(CheckBox5)), CShort(Tildado(CheckDescuento)), TextBox26.Text, Tildado(CheckBox6), Tildado(CheckBox7),
                                      Tildado(CheckBox8), Tildado(CheckBox9), Tildado(CheckBox10), Tildado(CheckBox11), Tildado(CheckBox12), ComboBox1.SelectedValue & "",
                                      limiteAnterior, ComboBox2.SelectedValue & "", txtEmail2.Text.Trim, txtEmailSet.Text.Trim, txtNroCasa.Text.Trim, Txtciudadset.Tag & "",
                                      CByte(Tildado(Chk_juridica)))
        End If
        If Not grabado Then
            Mensaje(If(nuevo, "El registro no se ha guardado", "Registro No se Modifico"))
            Exit Sub
        End If
        Mensaje(If(nuevo, "Registro guardado correctamente", "Registro Modificado"))
        Dim numero As String = TextBox1.Text.Trim
        TextBox1.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        ' The customer saved is shown again.
        Dim codigo As Long = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", numero, EmpCodigo)
        For i As Integer = 0 To dtCodigo.Rows.Count - 1
            If CLng(dtCodigo.Rows(i)("CODCLIENTE")) = codigo Then Mover(i)
        Next
    End Sub

    ''' <summary>
    ''' A box ticked is "1" for the data class, "0" otherwise.
    ''' </summary>
    Private Shared Function Tildado(ByVal caja As CheckBox) As String
        Return If(caja.Checked, "1", "0")
    End Function

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click
        If Val(TextBox1.Tag) = 0 Then Exit Sub
        If MsgBox("¿Está seguro de eliminar este registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Eliminar") = MsgBoxResult.Yes Then
            If datos.Eliminar(CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, UsuCodigo, EmpCodigo) Then
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
    End Sub
End Class
End Namespace
