Imports Funcion
Imports System.Windows.Forms.ListViewItem
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System
Imports System.Data
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Drawing.Image
Imports System.Xml
Imports System.Reflection
Imports TextConta
Imports TxtMoneda
Imports WinPopup
Imports BD.SentTamizaje
Namespace Stock
Partial Public Class Tamizaje
  Inherits System.Windows.Forms.Form

#Region "COLORES"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try

    End Sub

    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()

    End Sub
#End Region

#Region "Configuración"
    Private Sub Configuraciones()
        Dim AppLocation As Assembly = Assembly.GetExecutingAssembly
        Dim location As String = AppLocation.Location

        Dim configFile As FileInfo = New FileInfo(Path.GetDirectoryName(location) & "\ElriVo.xml")
        Dim configDoc As XmlDocument = New XmlDocument
        configDoc.Load(configFile.FullName)

        For Each node As xml.XmlNode In configDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim AppLocation As Assembly = Assembly.GetExecutingAssembly
        Dim location As String = AppLocation.Location

        Dim configFile As FileInfo = New FileInfo(Path.GetDirectoryName(location) & "\ElriVo.xml")
        Dim configDoc As XmlDocument = New XmlDocument
        configDoc.Load(configFile.FullName)

        For Each node As xml.XmlNode In configDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        configDoc.Save(configFile.FullName)

    End Sub

#End Region

#Region "Metodos Generales"

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Esc As Short = Asc(e.KeyChar)
        If Esc = 27 Then ' ESC (cancelar) 
            If cmdCancelar.Enabled Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    'limpia los campos anrtes de llenarlos con datos 

    Public Sub Limpiar()
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), CStr(EmpCodigo))
            txtNumSucursal.Tag = SucCodigo
            txtNumSucursal.Focus()

        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigoPertenece), CStr(EmpCodigo))
            txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True 'bloqueamos para que no elijan las demas sucursales por seguridad 
            TextBox3.Focus()
        End If
        lblDescripSucursal.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, CStr(EmpCodigo))
        txtNumSucursal_Validated(Nothing, Nothing)

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        TextBox8.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox11.Text = ""
        TextBox16.Text = ""
        detAjustes.Rows.Clear()

        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        Label7.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label12.Text = ""
        Label15.Text = ""
        cmdGrabar.Text = ""
        txtFocus.SendToBack()
        TxtMoneda2.SendToBack()
        TxtMoneda15.SendToBack()
        TxtMoneda18.SendToBack()
        TxtMoneda4.SendToBack()

        EstadoDetalle = 0
        limpiarDetalle()
    End Sub

    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        txtNumSucursal.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox8.DataBindings.Clear()

        lblDescripSucursal.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label15.DataBindings.Clear()

    End Sub

    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

    End Sub


    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox5.Text = ""
        TxtMoneda3.Text = ""
        TextBox10.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda5.Text = ""
        TextBox8.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox11.Text = ""
        Fecha2.Text = ""
    End Sub

    'Métodos textos del formulario 
    Private Sub Texto()
        dtCodigo = New System.Data.DataTable("CODIGO")
        dtDescripcion = New System.Data.DataTable("DESCRIPCION")
        dtDatos = New System.Data.DataTable("PRODUCTO")
        Label5.Text = "Sucursal*"
        Label3.Text = "Nro. Planilla"
        Label4.Text = "Fecha"
        Label2.Text = "Médico*"
        Label9.Text = "Técnico/Promotor*"
        Label28.Text = "Ciudad*"
        Label6.Text = "Barrio"
        Label14.Text = "Programa"
        Label8.Text = "Nombre y Apellido"
        Label21.Text = "Sexo*"
        Label16.Text = "Nº CI"
        Label11.Text = "Fecha Nac."
        Label25.Text = "Edad"
        Label20.Text = "Telf."
        Label22.Text = "AV OD/sc"
        Label23.Text = "AV OI/sc"
        Label19.Text = "AV OD/ph"
        Label17.Text = "AV Oi/ph"
        Label13.Text = "Sospecha de Catarata"
        Label24.Text = "NSE"

        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False

        Label3.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label12.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed

        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones

    End Sub

    'métodos para habilitar y deshabilitar botones 
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

#End Region

#Region " Metodos Principales "

    'Procedimiento Nuevo 
    Private Sub Nuevo()
        Limpiar()
        txtNumSucursal.Tag = Principal.SucCodigo
        txtNumSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        lblDescripSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigo, Principal.EmpCodigo)
        Fecha1.Text = Now.ToShortDateString
        Textbox4.Text = funcion.Maximo("NUMTAMIZAJE", "TAMIZAJE") + 1
        txtFocus.Text = "agregarNuevoDetalle()"


        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        Label12.Text = Principal.UsuDescripcion

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda5.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        Textbox4.Focus()
    End Sub

    'Procedimiento para modificar un registro, primero se bloquea la PK 
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub

    'Métodos para Grabar un Comprobante (con su cabecera y detalle) 
    Private Sub Grabar()

        If txtNumSucursal.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            txtNumSucursal.Focus()
            Exit Sub
        End If

        If Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If


        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Promotor", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox2.Tag = 0 Then
            Mensaje("Ingrese una Ciudad", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox16.Tag = 0 Then
            Mensaje("Ingrese el programa", WinPopup1)
            TextBox6.Focus()
            Exit Sub
        End If

        If detAjustes.Rows.Count = 0 Then
            Mensaje("La Planilla número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", CStr(TextBox3.Tag), CStr(EmpCodigo)) > 0 Then
            Mensaje("El medico " & TextBox3.Text.Trim & " es un técnico.", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", CStr(TextBox7.Tag), CStr(EmpCodigo)) < 1 Then 'CUANDO NO SE CONSIGA TECNICO
            Mensaje("El codigo " & TextBox7.Text.Trim & " corresponde a un médico.", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = Me.SentTamizaje.Insertar(Val(TextBox3.Tag), TextBox7.Tag, TextBox2.Tag, Fecha1.FechaCadena, Val(txtNumSucursal.Tag), UsuCodigo, EmpCodigo, TextBox6.Text, Textbox4.Text, TextBox16.Tag, detAjustes)
            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If

            Textbox4.Tag = funcion.Descripcion_Tabla("NUMTAMIZAJE", "TAMIZAJE", "CODTAMIZAJE", TextBox1.Text, CStr(EmpCodigo))
            If Textbox4.Text <> Textbox4.Tag Then
                Textbox4.Text = Textbox4.Tag
                Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If
        Else
            If Me.SentTamizaje.Modificar(TextBox1.Text, TextBox7.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), Textbox4.Text, Fecha1.FechaCadena, detAjustes, TextBox3.Tag, TextBox16.Tag, TextBox2.Tag, TextBox6.Text) = False Then
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro modificado correctamente", WinPopup1)
            End If
        End If
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(TextBox1.Text)
        End If

        ImprimirComprobante()
    End Sub


    'Métodos para cancelar las operaciones realizadas 
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub


    Private Sub Eliminar()
        Dim i As Integer

        If Val(TextBox1.Text) = 0 Then Exit Sub

        ' CORROBORA QUE EL CLIENTE NO SEA UN PACIENTE--
        For i = 0 To detAjustes.Rows.Count - 1
            If funcion.Validar_Tabla("CODCLIENTEMAESTRO", "TAMIZAJEDETALLE", "NUMCEDULA", Convert.ToString(detAjustes.Rows(i)("NumCedula")).Replace("'", "''") & "' --", CStr(EmpCodigo)) > 0 Then
                Mensaje("No se puede eliminar planilla, el tamizado " & detAjustes.Rows(i)("DescripcionPaciente") & " ya es paciente.", WinPopup1)
                Exit Sub
            End If
        Next


        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            If Me.SentTamizaje.Eliminar(Val(TextBox1.Text), Val(txtNumSucursal.Tag), detAjustes, EmpCodigo, TextBox3.Tag, Fecha1.FechaCadena, TextBox7.Tag, UsuCodigo, Textbox4.Text) = True Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If

        cmdNuevo.Focus()

    End Sub

    Public Sub Primero()
        VerificarDatos() 'foco 
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub


    Public Sub Siguiente()
        VerificarDatos() 'foco 
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub


    Public Sub Anterior()
        VerificarDatos() 'foco 
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub


    Public Sub Ultimo()
        VerificarDatos() 'foco 
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub


    Public Sub Buscar()
        Call MdBuscador.Buscar_Tabla("TAMIZAJE A  INNER JOIN MEDICO CL ON A.CODTECNICO = CL.CODMEDICO ", "CONVERT(VARCHAR(10), A.FECHATAMIZAJE, 103)", "A.CODTAMIZAJE", "A.NUMTAMIZAJE", "Tamizajes", "A.CODEMPRESA = ", "", "", "CL.NUMMEDICO", "Codigo", "RTRIM(CL.DESMEDICO)", "Técnico Tamizador", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then

            TextBox1.Text = MdBuscador.Campo_clave_tablas

            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If
    End Sub


    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()

            If SucCodigoPertenece = "NULL" Then

                dtCodigo = SentTamizaje.DsRecorrerCodigo(EmpCodigo)

            Else

                txtNumSucursal.ReadOnly = True 'bloqueamos para que no elijan las demas sucursales por seguridad 

            End If
            dtCodigo = SentTamizaje.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub


    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODTAMIZAJE"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTamizaje.DsRecorrerDescripcion(Val(TextBox1.Text), EmpCodigo) 'tabla que recibe

        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMEDICO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMEDICO"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMEDICO"))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTAMIZAJE"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTECNICO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTECNICO"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTECNICO"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "BARRIO"))

        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCIUDAD"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCIUDAD"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCIUDAD"))

        TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))
        LimpiarDatabinds()


        'llenar detalle 
        CargarDetalle()

    End Sub


#End Region
End Class
End Namespace
