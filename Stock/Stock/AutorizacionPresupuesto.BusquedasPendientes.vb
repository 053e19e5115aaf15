Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Principal
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class AutorizacionPresupuesto
    Inherits System.Windows.Forms.Form

    Public Sub BuscarPendientes()
        Dim frmBuscar As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "CODPRESUPUESTO"
        DescripcionBus = "(RTRIM(NUMPRESUPUESTO) + ' - ' + CASE ESTADO WHEN 1 THEN 'PENDIENTE' END)"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)" 'No deberìa ser "campo numérico opcional", pero lo necesito pa buscar por fecha
        NombretablaBus = "PRESUPUESTOVENTAS"
        frmBuscar.sentencia_where = "ESTADO = 1 AND CODEMPRESA = "
        frmBuscar.Text = "Buscar Presupuestos Pendientes"
        frmBuscar.ordenCodigo.Text = "Fecha"
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = frmBuscar.ResultadoBusqueda
            TextBox1.Text = resultado.CodBuscar
            AsignarDataBindsBuscar(resultado.CodBuscar)
            CargarDatos = True
            CargarDetalle()
        End If
        frmBuscar.Dispose()
    End Sub

    Public Sub Buscar_codigo()
        Dim frmBuscar As New BuscarCod
        Dim Funcion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "CODPRESUPUESTO"
        DescripcionBus = "NUMPRESUPUESTO"
        NumCodigoBus = "CONVERT(VARCHAR(10), FECHAPRESUPUESTO, 103)" 'No deberìa ser "campo numérico opcional", pero lo necesito pa buscar por fecha
        NombretablaBus = "PRESUPUESTOVENTAS"
        frmBuscar.sentencia_where = "ESTADO = 1 AND CODEMPRESA = "
        frmBuscar.Text = "Buscar código de presupuesto"
        frmBuscar.ShowDialog()
        Dim resultado As parametros = frmBuscar.ResultadoBusqueda
        If resultado.CodBuscar <> "nothing" And resultado.CodBuscar <> "nothingCod" Then
            If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                TextBox1.Text = resultado.CodBuscar
                AsignarDataBindsBuscar(resultado.CodBuscar)
                CargarDatos = True
                CargarDetalle()
                cmdAceptar.Focus()
            Else
                Mensaje("No se encuentra ese código en la Base de Datos...")
            End If
        Else
            If resultado.CodBuscar = "nothingCod" Then
                Mensaje("Por favor ingrese un código..")
                Buscar_codigo()
            End If
        End If
        frmBuscar.Dispose()
    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim frmBuscar As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        campo_clave_tablas = "0"
        frmBuscar.Text = nombre_tabla
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = frmBuscar.ResultadoBusqueda
            campo_clave_tablas = resultado.CodBuscar
        End If
        frmBuscar.Dispose()
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strValidos As Object
        strValidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " " & "*"
        If InStr(CStr(strValidos), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
                buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda17.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdPrimero, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Public Sub Configuraciones()
        ' leer xml
        Dim oAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim sPath As String = oAssembly.Location

        Dim oFileInfo As New FileInfo(Path.GetDirectoryName(sPath) & "\ElriVo.xml")

        Dim sSetting As New XmlDocument
        sSetting.Load(oFileInfo.FullName)

        For Each node As XmlNode In sSetting.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Apresupuesto" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = "ApresupuestoColor1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = "ApresupuestoColor2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub
    Private Sub AutorizacionPresupuesto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' escribir xml
        Dim oAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim sPath As String = oAssembly.Location

        Dim oFileInfo As New FileInfo(Path.GetDirectoryName(sPath) & "\ElriVo.xml")

        Dim sSetting As New XmlDocument
        sSetting.Load(oFileInfo.FullName)

        For Each node As XmlNode In sSetting.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Apresupuesto" Then
                    If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "ApresupuestoColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "ApresupuestoColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next

        sSetting.Save(oFileInfo.FullName)
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If (cmdPrimero.Enabled = True) Then
            TextBox9.Focus()
        Else
            cmdPrimero.Focus()
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        If Val(TextBox8.Text.Trim) = 1 Then
            Label6.Text = "Pendiente de aceptación"
        End If
        If Val(TextBox8.Text.Trim) = 2 Then
            Label6.Text = "Aceptado"
        End If
        If Val(TextBox8.Text.Trim) = 3 Then
            Label6.Text = "Rechazado"
        End If
        If Val(TextBox8.Text.Trim) = 4 Then
            Label6.Text = "Facturado"
        End If
        If Val(TextBox8.Text.Trim) = 5 Then
            Label6.Text = "Facturado e Impreso"
        End If
    End Sub

    Private Sub cmdPrimero_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
        If Val(TextBox9.Text.Trim) = 1 Then
            Label13.Text = "Incluido"
        Else
            Label13.Text = "Desglosado"
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        If Val(TextBox10.Text.Trim) = 0 Then
            Label11.Text = "Contado"
        Else
            Label11.Text = "Crédito"
        End If
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If Me.TextBox8.Text = 1 Then
            Dim ACCESO As New AccesoAutorizado
            ACCESO.ShowDialog()
            If ACCESO.Tag = True Then
                ModuloCodigo = "AutorizaPresupuesto"
                If sentFuncion.Entrar_OpciondeMenu(ACCESO.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado para Rechazar o Autorizar un Presupuesto", MsgBoxStyle.Critical, "Control de Acceso")
                Else
                    If Me.sentAutorizacionPresupuesto.actualizar(Me.TextBox1.Text, 2, ACCESO.TextBox1.Tag, funFecha) Then
                        AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                        Mensaje("El presupuesto ha sido autorizado con éxito")
                    Else
                        Mensaje("ERROR: No se ha podido autorizar el presupuesto")
                    End If
                End If
            End If
            ACCESO.Dispose()
        Else
            Mensaje("No puede autorizar el presupuesto porque se encuentra en estado " & Label6.Text)
        End If
    End Sub

    Private Sub cmdRechazar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRechazar.Click
        If Me.TextBox8.Text = 1 Then
            Dim ACCESO As New AccesoAutorizado
            ACCESO.ShowDialog()
            If ACCESO.Tag = True Then
                ModuloCodigo = "AutorizaPresupuesto"
                If sentFuncion.Entrar_OpciondeMenu(ACCESO.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                    MsgBox("Acceso Denegado para Rechazar o Autorizar un Presupuesto", MsgBoxStyle.Critical, "Control de Acceso")
                Else
                    If Me.sentAutorizacionPresupuesto.actualizar(Me.TextBox1.Text, 3, ACCESO.TextBox1.Tag, funFecha) Then
                        AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                        Mensaje("El presupuesto ha sido rechazado con éxito")
                    Else
                        Mensaje("ERROR: No se ha podido rechazar el presupuesto")
                    End If
                End If
            End If
            ACCESO.Dispose()
        Else
            Mensaje("No puede rechazar el presupuesto porque se encuentra en estado " & Label6.Text)
        End If
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        Panel1.Visible = False
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        If Me.Label24.Tag = "autorizar" And Me.GroupBox9.Tag = 2 Then
            If Me.sentAutorizacionPresupuesto.actualizar(Me.TextBox1.Text, Me.GroupBox9.Tag, UsuCodigo, Me.TextBox11.Text) Then
                AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                Mensaje("El presupuesto ha sido autorizado con éxito")
            Else
                Mensaje("ERROR: No se ha podido autorizar el presupuesto")
            End If
        ElseIf Me.Label24.Tag = "rechazar" And Me.GroupBox9.Tag = 3 Then
            If Me.sentAutorizacionPresupuesto.actualizar(Me.TextBox1.Text, Me.GroupBox9.Tag, UsuCodigo, Me.TextBox11.Text) Then
                AsignarDataBindsBuscar(Val(TextBox1.Text.Trim))
                Mensaje("El presupuesto ha sido rechazado con éxito")
            Else
                Mensaje("ERROR: No se ha podido rechazar el presupuesto")
            End If
        End If
        Panel1.Visible = False
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarPendientes()
    End Sub

    Private Sub cmdBuscaCod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscaCod.Click
        Buscar_codigo()
    End Sub


    Private Sub TxtMoneda8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda8.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Length > 0 Then
            If TextBox3.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox3.Focus()
            Else
                Dim Res, Co As Long
                Co = TextBox3.Tag
                Res = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & Co & " ")
                If Res = 0 Then
                    Mensaje("Número de Comprobante no Existe..!!!")
                    TextBox4.Focus()
                Else
                    TextBox1.Text = Res
                    AsignarDataBindsBuscar(Res)
                    CargarDatos = True
                    CargarDetalle()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub


End Class
End Namespace
