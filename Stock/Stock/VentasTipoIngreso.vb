Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports SentFacturaAPagar


Namespace Stock
Partial Public Class VentasTipoIngreso
    Inherits System.Windows.Forms.Form
    Private sentFacturaPagar As New FacturaAPagar
    Public modificar As Integer
    Public canDecimales As Integer
    Public Moneda As Long
    Public TotalImporte As Decimal
    Public dtDetalle As New DataTable("DETALLE")
    Public dtDetalleAux As New DataTable("DETALLE")
    Public Codigo As Long
    Public Origen As Long
    Public DtDatos As New DataTable("DETALLE")
    Public TotalExentaDebe As Decimal
    Public TotalGravadaDebe As Decimal
    Public TotalExentaHaber As Decimal
    Public TotalGravadaHaber As Decimal
    Public TotalExentaHaberAux As Decimal
    Public TotalGravadaHaberAux As Decimal
    Public precioventaNeto As Decimal
    Private i, Linea, EstadoDetalle, count As Integer
    Private newRow1 As DataRow
    Private sentFuncion As New Funcion.Funcion
    Public codProveedor As Long
    Public detVentas As DataTable

    Private Color1 As String
    Private Color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        detVentas = New DataTable
        MakeTableDetalleAux()
        Me.Texto()
        Limpiar()
    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LGBrush As System.Drawing.Brush
        Try
            LGBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            If LGBrush IsNot Nothing Then
                LGBrush.Dispose()
            End If

        End Try

    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()


        Dim excecutingFile As Assembly
        excecutingFile = System.Reflection.Assembly.GetExecutingAssembly
        Dim _strPath As String = excecutingFile.Location
        _strPath = System.IO.Path.GetDirectoryName(_strPath)

        Dim fichaXML As New FileInfo(_strPath + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing

        Dim OndaHKey As XmlNode

        doc.Load(fichaXML.FullName)

        For Each OndaHKey In doc.Item("configuration").Item("Usuario")

            If OndaHKey.Name = "add" Then

                If OndaHKey.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(OndaHKey.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If OndaHKey.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(OndaHKey.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If

        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim excecutingFile As Assembly
        excecutingFile = System.Reflection.Assembly.GetExecutingAssembly
        Dim _strPath As String = excecutingFile.Location
        _strPath = System.IO.Path.GetDirectoryName(_strPath)

        Dim fichaXML As New FileInfo(_strPath + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing

        Dim OndaHKey As XmlNode

        doc.Load(fichaXML.FullName)

        For Each OndaHKey In doc.Item("configuration").Item("Usuario")

            If OndaHKey.Name = "add" Then

                If OndaHKey.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    OndaHKey.Attributes.GetNamedItem("value").Value = Color1
                End If

                If OndaHKey.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    OndaHKey.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If

        Next
        doc.Save(fichaXML.FullName)


    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        TextBox1.Text = ""
        txtConta1.Tag = 0
        TextBox17.Text = ""
        Label12.Text = ""
        txtConta1.Reset = True
        Label2.Text = ""
        Label2.Tag = 0
        Label6.Text = ""
        Label15.Text = ""
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.EstadoDetalle = 0
        Me.Linea = 0
    End Sub

    Private Sub Texto()
        Label7.Text = "Cuenta Contable*"
        Label3.Text = "Exenta"
        Label4.Text = "Gravada"
        Label5.Text = "Movimiento"
        Label1.Text = "Ingreso*"
        Label9.Text = "Exenta"
        Label8.Text = "Gravada"
        Label11.Text = "Exenta"
        Label10.Text = "Gravada + Iva"
        Label14.Text = "Centro de Costo*"
        LinkLabel1.Text = "Agregar"
        LinkLabel2.Text = "Eliminar"
        cmdAceptar.Text = "&Aceptar"
        Tool1.SetToolTip(cmdAceptar, "Acepta un registro")

        Label9.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        TxtMoneda3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label8.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label11.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        TxtMoneda5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Label10.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        TxtMoneda3.ReadOnly = True
        TxtMoneda4.ReadOnly = True
        TxtMoneda5.ReadOnly = True
        TxtMoneda6.ReadOnly = True

        AddHandler KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Configuraciones()
        Me.TxtMoneda7.SendToBack()
        Me.TxtMoneda8.SendToBack()
        Me.TxtMoneda9.SendToBack()
        Me.TxtMoneda1.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda2.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda3.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda4.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda5.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda6.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda7.TxtMonedaDecimales = CStr(canDecimales)
        Me.TxtMoneda8.TxtMonedaDecimales = CStr(canDecimales)
        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        CargarComboBox()
        CargarDetalle(DtDatos)
        If dtDetalle.Rows.Count = 0 Then
            If modificar = 1 Then
                ComboBox1.Focus()
            Else
                cmdAceptar.Focus()
            End If
        Else
            cmdAceptar.Focus()
        End If

        If TextBox17.Text <> "" And TextBox2.Text <> "" And TextBox1.Text <> "" Then
            TextBox17_Validated(Nothing, Nothing)
            TextBox2_Validated(Nothing, Nothing)
            TextBox1_Validated(Nothing, Nothing)
        End If

        If dtDetalle.Rows.Count = 0 And modificar = 1 Then
            Dim TipoGasto As String = ""
            Dim NumCentro As String = ""
            Dim sucursal As String = ""
            TipoGasto = TextBox1.Text.Trim
            NumCentro = TextBox2.Text.Trim
            sucursal = TextBox17.Text.Trim

            ComboBox1.Tag = 0
            ComboBox1.Text = "DEBE"

            txtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "CLIENTES", "CODCLIENTE", Me.codProveedor, Principal.EmpCodigo)
            txtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
            txtConta1.SetText(txtConta1.Text)

            TxtMoneda1.Text = TxtMoneda3.Text
            TxtMoneda2.Text = TxtMoneda4.Text

            Call AgregarDetalle()
            Me.count = 0

            For Me.i = 0 To Me.dtDetalleAux.Rows.Count - 1

                TipoGasto = CStr(dtDetalleAux.Rows(Me.i).Item("NUMTIPOGASTO"))
                NumCentro = CStr(dtDetalleAux.Rows(Me.i).Item("NUMCENTRO"))
                Me.TotalExentaHaberAux = CType(dtDetalleAux.Rows(Me.i).Item("IMPORTEEXENTA"), Decimal)
                Me.TotalGravadaHaberAux = CType(dtDetalleAux.Rows(Me.i).Item("IMPORTEGRAVADA"), Decimal)
                TextBox1.Text = TipoGasto
                TextBox1_Validated(Nothing, Nothing)
                TextBox2.Text = NumCentro
                TextBox2_Validated(Nothing, Nothing)
                TextBox17.Text = sucursal
                TextBox17_Validated(Nothing, Nothing)

                TxtMoneda3.Text = Math.Round(Me.TotalExentaHaberAux, canDecimales)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.Text = Math.Round(Me.TotalGravadaHaberAux, canDecimales)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)

                ComboBox1.Tag = 1
                ComboBox1.Text = "HABER"

                txtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "TIPOGASTODET", "CODTIPOGASTODET", TextBox1.Tag, Principal.EmpCodigo)
                txtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
                txtConta1.SetText(txtConta1.Text)

                TxtMoneda1.Text = TxtMoneda3.Text
                TxtMoneda2.Text = TxtMoneda4.Text
                Call AgregarDetalle()

            Next

        End If

    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = CShort(0)
        Else
            If keyAscii = 13 Then
                If ComboBox1.Text = "HABER" Then
                    TextBox17.Focus()
                Else
                    txtConta1.Focus()
                End If
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = CShort(0)
        Else
            If keyAscii = 13 Then
                If TextBox1.Text.Trim <> "" Then
                    txtConta1.Focus()
                Else
                    cmdAceptar.Focus()
                End If

            End If

            If keyAscii = 42 Then

                MdBuscador.Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", _
                "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipo de Gasto", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas

                    txtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", CStr(Val(TextBox1.Tag)), Principal.EmpCodigo)
                    txtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
                    Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
                    txtConta1.SetText(txtConta1.Text)

                    If Label6.Text.Trim = "0" Then
                        Label6.Text = ""
                    End If

                End If
                keyAscii = 0
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = CShort(0)
        Else
            If keyAscii = 13 Then
                Me.TxtMoneda1.Focus()
            End If

            If keyAscii = 42 Then

                MdBuscador.Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", _
                "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    txtConta1.Tag = MdBuscador.Campo_clave_tablas
                    txtConta1.SetText(MdBuscador.Campo_numero_tablas)
                    Label6.Text = MdBuscador.Campo_descripcion_tablas
                End If
                keyAscii = 0
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = CShort(0)
        Else
            If KeyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = CShort(0)
        Else
            If KeyAscii = 13 Then
                LinkLabel1.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                ComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                txtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Dim Codigo As Long
        If txtConta1.Cuenta <> "0" Then
            Codigo = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", txtConta1.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If Codigo <> 0 Then
                txtConta1.Tag = Codigo
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", Codigo.ToString, Principal.EmpCodigo)
            Else
                Dim MensajeAviso As String = "La cuenta contable no existe, ingrese otra"
                Mensaje(MensajeAviso)
                txtConta1.Cuenta = "0"
                txtConta1.Text = ""
                txtConta1.Mask = txtConta1.Mask
                txtConta1.Focus()
            End If
        Else
            txtConta1.Tag = 0
        End If
    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If Me.TxtMoneda1.Text = "" Then
            Me.TxtMoneda1.TextoSQL("0")
        End If
    End Sub

    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If Me.TxtMoneda2.Text = "" Then
            Me.TxtMoneda2.TextoSQL("0")
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdAceptar, Me.TextBox1, Me.Label2, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", Principal.EmpCodigo), Me.WinPopup1)
        txtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", CStr(Val(TextBox1.Tag)), Principal.EmpCodigo)
        txtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
        Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", txtConta1.Tag, Principal.EmpCodigo)
        txtConta1.SetText(txtConta1.Text)
        If Label6.Text.Trim = "0" Then
            Label6.Text = ""
        End If
    End Sub

    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim dtcLinea As New DataColumn("LIN", System.Type.GetType("System.Int64"))
        Dim dtcCodCompra As New DataColumn("CODVENTA", System.Type.GetType("System.Int64"))
        Dim dtcCodPlanCuentas As New DataColumn("CODPLANCUENTA", System.Type.GetType("System.Int64"))
        Dim dtcnumPlanCuentas As New DataColumn("NUMPLANCUENTA", System.Type.GetType("System.String"))
        Dim dtcdesPlanCuentas As New DataColumn("DESPLANCUENTA", System.Type.GetType("System.String"))
        Dim dtcimportecexenta As New DataColumn("IMPORTEEXENTA", System.Type.GetType("System.String"))
        Dim dtcimportegravada As New DataColumn("IMPORTEGRAVADA", System.Type.GetType("System.String"))
        Dim dtcmovimiento As New DataColumn("MOVIMIENTO", System.Type.GetType("System.Byte"))
        Dim dtcdesmovimiento As New DataColumn("DESMOVIMIENTO", System.Type.GetType("System.String"))
        Dim dtccodtipogasto As New DataColumn("CODTIPOGASTO", System.Type.GetType("System.Int64"))
        Dim dtcnumtipogasto As New DataColumn("NUMTIPOGASTO", System.Type.GetType("System.String"))
        Dim dtcdestipogasto As New DataColumn("DESTIPOGASTO", System.Type.GetType("System.String"))
        Dim dtcCodCentro As New DataColumn("CODCENTRO", System.Type.GetType("System.Int64"))
        Dim dtcnumCentro As New DataColumn("NUMCENTRO", System.Type.GetType("System.String"))
        Dim dtcdesCentro As New DataColumn("DESCENTRO", System.Type.GetType("System.String"))
        Dim dtccodsucursal As New DataColumn("CODSUCURSAL", System.Type.GetType("System.Int64"))
        Dim dtcnumsucursal As New DataColumn("NUMSUCURSAL", System.Type.GetType("System.String"))

        dtDetalle.Columns.Add(dtcLinea)
        dtDetalle.Columns.Add(dtcCodCompra)
        dtDetalle.Columns.Add(dtcCodPlanCuentas)
        dtDetalle.Columns.Add(dtcnumPlanCuentas)
        dtDetalle.Columns.Add(dtcdesPlanCuentas)
        dtDetalle.Columns.Add(dtcimportecexenta)
        dtDetalle.Columns.Add(dtcimportegravada)
        dtDetalle.Columns.Add(dtcmovimiento)
        dtDetalle.Columns.Add(dtcdesmovimiento)
        dtDetalle.Columns.Add(dtccodtipogasto)
        dtDetalle.Columns.Add(dtcnumtipogasto)
        dtDetalle.Columns.Add(dtcdestipogasto)
        dtDetalle.Columns.Add(dtcCodCentro)
        dtDetalle.Columns.Add(dtcnumCentro)
        dtDetalle.Columns.Add(dtcdesCentro)
        dtDetalle.Columns.Add(dtccodsucursal)
        dtDetalle.Columns.Add(dtcnumsucursal)

    End Sub

    Private Sub MakeTableDetalleAux()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim dtcLinea As New DataColumn("LIN", System.Type.GetType("System.Int64"))
        Dim dtcCodCompra As New DataColumn("CODVENTA", System.Type.GetType("System.Int64"))
        Dim dtcCodPlanCuentas As New DataColumn("CODPLANCUENTA", System.Type.GetType("System.Int64"))
        Dim dtcnumPlanCuentas As New DataColumn("NUMPLANCUENTA", System.Type.GetType("System.String"))
        Dim dtcdesPlanCuentas As New DataColumn("DESPLANCUENTA", System.Type.GetType("System.String"))
        Dim dtcimportecexenta As New DataColumn("IMPORTEEXENTA", System.Type.GetType("System.String"))
        Dim dtcimportegravada As New DataColumn("IMPORTEGRAVADA", System.Type.GetType("System.String"))
        Dim dtcmovimiento As New DataColumn("MOVIMIENTO", System.Type.GetType("System.Byte"))
        Dim dtcdesmovimiento As New DataColumn("DESMOVIMIENTO", System.Type.GetType("System.String"))
        Dim dtccodtipogasto As New DataColumn("CODTIPOGASTO", System.Type.GetType("System.Int64"))
        Dim dtcnumtipogasto As New DataColumn("NUMTIPOGASTO", System.Type.GetType("System.String"))
        Dim dtcdestipogasto As New DataColumn("DESTIPOGASTO", System.Type.GetType("System.String"))
        Dim dtcCodCentro As New DataColumn("CODCENTRO", System.Type.GetType("System.Int64"))
        Dim dtcnumCentro As New DataColumn("NUMCENTRO", System.Type.GetType("System.String"))
        Dim dtcdesCentro As New DataColumn("DESCENTRO", System.Type.GetType("System.String"))
        Dim dtccodsucursal As New DataColumn("CODSUCURSAL", System.Type.GetType("System.Int64"))
        Dim dtcnumsucursal As New DataColumn("NUMSUCURSAL", System.Type.GetType("System.String"))

        dtDetalleAux.Columns.Add(dtcLinea)
        dtDetalleAux.Columns.Add(dtcCodCompra)
        dtDetalleAux.Columns.Add(dtcCodPlanCuentas)
        dtDetalleAux.Columns.Add(dtcnumPlanCuentas)
        dtDetalleAux.Columns.Add(dtcdesPlanCuentas)
        dtDetalleAux.Columns.Add(dtcimportecexenta)
        dtDetalleAux.Columns.Add(dtcimportegravada)
        dtDetalleAux.Columns.Add(dtcmovimiento)
        dtDetalleAux.Columns.Add(dtcdesmovimiento)
        dtDetalleAux.Columns.Add(dtccodtipogasto)
        dtDetalleAux.Columns.Add(dtcnumtipogasto)
        dtDetalleAux.Columns.Add(dtcdestipogasto)
        dtDetalleAux.Columns.Add(dtcCodCentro)
        dtDetalleAux.Columns.Add(dtcnumCentro)
        dtDetalleAux.Columns.Add(dtcdesCentro)
        dtDetalleAux.Columns.Add(dtccodsucursal)
        dtDetalleAux.Columns.Add(dtcnumsucursal)

    End Sub
    Private Sub MakeDataset(ByVal CodCompra As Long, ByVal Codsucursal As Long, _
                            ByVal codPlanCuentas As Long, ByVal numPlanCuentas As String, _
                            ByVal desPlanCuentas As String, ByVal ImporteExenta As String, _
                            ByVal ImporteGravada As String, _
                            ByVal movimiento As Byte, ByVal desMovimiento As String, _
                            ByVal codTipoGasto As Long, ByVal numTipoGasto As String, ByVal numsucursal As String, _
                            ByVal desTipoGasto As String, _
                            ByVal codCentro As Long, ByVal numCentro As String, ByVal desCentro As String)

        Dim EditarLinea As Integer

        If dgDetalle.CurrentRowIndex < 0 Then
            EditarLinea = 0
        Else
            If dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
                EditarLinea = 1
            Else
                EditarLinea = 0
            End If
        End If

        If EditarLinea > 0 Then
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODVENTA") = CodCompra

            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESPLANCUENTA") = desPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("IMPORTEGRAVADA") = ImporteGravada
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("MOVIMIENTO") = movimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESMOVIMIENTO") = desMovimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESTIPOGASTO") = desTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMSUCURSAL") = numsucursal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("DESCENTRO") = desCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("CODCENTRO") = codCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex)("NUMCENTRO") = numCentro

        Else
            Dim i As Integer = dtDetalle.Rows.Count + 1

            newRow1 = dtDetalle.NewRow

            newRow1("LIN") = i

            dtDetalle.Rows.Add(newRow1)
            dtDetalle.Rows(i - 1)("CODVENTA") = CodCompra
            dtDetalle.Rows(i - 1)("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(i - 1)("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(i - 1)("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(i - 1)("DESPLANCUENTA") = desPlanCuentas
            dtDetalle.Rows(i - 1)("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(i - 1)("IMPORTEGRAVADA") = ImporteGravada
            dtDetalle.Rows(i - 1)("MOVIMIENTO") = movimiento
            dtDetalle.Rows(i - 1)("DESMOVIMIENTO") = desMovimiento
            dtDetalle.Rows(i - 1)("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(i - 1)("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(i - 1)("NUMSUCURSAL") = numsucursal
            dtDetalle.Rows(i - 1)("DESTIPOGASTO") = desTipoGasto
            dtDetalle.Rows(i - 1)("DESCENTRO") = desCentro
            dtDetalle.Rows(i - 1)("CODCENTRO") = codCentro
            dtDetalle.Rows(i - 1)("NUMCENTRO") = numCentro

        End If

        Totales()
        MostrarDataGrid()

        AgregarNuevoDetalle()

    End Sub

    Private Sub MakeStyle()
        Dim TS1 As New DataGridTableStyle
        TS1.MappingName = "dtDetalle"
        TS1.AlternatingBackColor = Color.LightGray
        TS1.AllowSorting = False
        TS1.ReadOnly = True
        Dim TextCol As DataGridTextBoxColumn

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "DESMOVIMIENTO"
            .HeaderText = "Mov."
            .Width = 70
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "NUMSUCURSAL"
            .HeaderText = "Sucursal"
            .Width = 55
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "NUMTIPOGASTO"
            .HeaderText = "Gasto"
            .Width = 50
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "DESTIPOGASTO"
            .HeaderText = ""
            .Width = 140
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "NUMCENTRO"
            .HeaderText = "Centro"
            .Width = 50
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "DESCENTRO"
            .HeaderText = ""
            .Width = 140
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "NUMPLANCUENTA"
            .HeaderText = "Cuenta"
            .Width = 85
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "DESPLANCUENTA"
            .HeaderText = ""
            .Width = 140
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "IMPORTEEXENTA"
            .HeaderText = "Exenta "
            .Width = 90
            .Alignment = HorizontalAlignment.Right
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        With TextCol
            .MappingName = "IMPORTEGRAVADA"
            .HeaderText = "Gravada "
            .Width = 90
            .Alignment = HorizontalAlignment.Right
        End With
        TS1.GridColumnStyles.Add(TextCol)

        TS1.SelectionBackColor = Color.PaleGreen
        TS1.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(TS1)

    End Sub

    Private Sub MostrarDataGrid()

        If dtDetalle.Rows.Count <> 0 Then
            Call MakeStyle()
            dgDetalle.DataSource = dtDetalle
            Dim row As Integer = dtDetalle.Rows.Count - 1
            Dim Celda As New DataGridCell(row, 0)
            dgDetalle.CurrentCell = Celda
            If modificar = 0 Then
                cmdAceptar.Focus()
            Else
                ComboBox1.Focus()
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If modificar = 0 Then
            cmdAceptar.Focus()
        Else
            Try
                dgDetalle.Select(dgDetalle.CurrentRowIndex)
                Call CargarLineaDetalle()
                ComboBox1.Focus()
            Catch exc As Exception
            Finally
                ComboBox1.Focus()
            End Try
        End If
    End Sub

    Private Sub AgregarDetalle()

        If TextBox17.Text = "" And ComboBox1.Tag = 1 Then
            Dim MensajeAviso As String = "Ingrese una Sucursal"
            Mensaje(MensajeAviso, WinPopup1)
            TextBox17.Focus()
            Exit Sub
        End If

        If TextBox1.Text = "" And ComboBox1.Tag = 1 Then
            Dim MensajeAviso As String = "Ingrese un Tipo de Gasto"
            Mensaje(MensajeAviso, WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If

        If Val(txtConta1.Tag) = 0 Then
            Dim MensajeAviso As String = "Ingrese una Cuenta"
            Mensaje(MensajeAviso, WinPopup1)
            txtConta1.Focus()
            Exit Sub
        End If

        If Val(ComboBox1.Tag) = 0 Then

            If CType(TxtMoneda1.Text, Decimal) > CType(TxtMoneda3.Text, Decimal) Then
                Dim MensajeAviso As String = "El importe Exento del Debe no puede ser mayor a la diferencia"
                Mensaje(MensajeAviso, WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If

            If CType(TxtMoneda2.Text, Decimal) > CType(TxtMoneda4.Text, Decimal) Then
                Dim MensajeAviso As String = "El importe Gravado del Debe no puede ser mayor a la diferencia"
                Mensaje(MensajeAviso, WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

        Else

            If Math.Round(CType(TxtMoneda1.Text, Decimal)) > Math.Round(CType(TxtMoneda5.Text, Decimal)) Then
                Dim MensajeAviso As String = "El importe Exento del Haber no puede ser mayor a la diferencia"
                Mensaje(MensajeAviso, WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If

            If Math.Round(CType(TxtMoneda2.Text, Decimal)) > Math.Round(CType(TxtMoneda6.Text, Decimal)) Then
                Dim MensajeAviso As String = "El importe Gravado del Haber no puede ser mayor a la diferencia"
                Mensaje(MensajeAviso, WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

        End If


        If CType(Me.TxtMoneda1.Text, Decimal) = 0 And CType(Me.TxtMoneda2.Text, Decimal) = 0 Then
            Dim MensajeAviso As String = "Ingrese el importe Exento o Gravado"
            Mensaje(MensajeAviso, WinPopup1)
            TxtMoneda1.Focus()
            Exit Sub
        End If

        Call MakeDataset(Me.Codigo, CLng(Val(TextBox17.Tag)), CLng(Val(txtConta1.Tag)), txtConta1.Text, Label6.Text, _
             TxtMoneda1.Text, TxtMoneda2.Text, CType(ComboBox1.Tag, Byte), ComboBox1.Text, _
             CLng(Val(TextBox1.Tag)), TextBox1.Text, TextBox17.Text, Label2.Text, CLng(Val(TextBox2.Tag)), TextBox2.Text, Label15.Text)


    End Sub

    Private Sub AgregarNuevoDetalle()
        txtConta1.Reset = True
        txtConta1.Tag = 0
        Label6.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox17.Text = ""
        TextBox17.Tag = 0
        Label12.Text = ""

        Label2.Text = ""
        Label2.Tag = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        CargarComboBox()
        ComboBox1.Focus()
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label15.Text = ""

    End Sub

    Private Sub CargarDetalle(ByVal dt As DataTable)

        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        Try
            Dim i As Integer
            Dim imp As Decimal
            For i = 0 To dt.Rows.Count - 1
                imp = CType(dt.Rows(i).Item("IMPORTEEXENTA"), Decimal)
                Me.TxtMoneda1.TextoSQL(imp)

                imp = CType(dt.Rows(i).Item("IMPORTEGRAVADA"), Decimal)
                Me.TxtMoneda2.TextoSQL(imp)

                Call MakeDataset(dt.Rows(i).Item("CODVENTA"), dt.Rows(i).Item("CODSUCURSAL"), _
                                 dt.Rows(i).Item("CODPLANCUENTA"), dt.Rows(i).Item("NUMPLANCUENTA"), _
                                 dt.Rows(i).Item("DESPLANCUENTA"), TxtMoneda1.Text, TxtMoneda2.Text, _
                                 dt.Rows(i).Item("MOVIMIENTO"), dt.Rows(i).Item("DESMOVIMIENTO"), _
                                 dt.Rows(i).Item("CODTIPOGASTO"), dt.Rows(i).Item("NUMTIPOGASTO"), dt.Rows(i).Item("NUMSUCURSAL"), _
                                 dt.Rows(i).Item("DESTIPOGASTO"), dt.Rows(i).Item("CODCENTRO"), _
                                 dt.Rows(i).Item("NUMCENTRO"), dt.Rows(i).Item("DESCENTRO"))
            Next

            If dt.Rows.Count = 0 Then
                Totales()
            End If

        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
            dt.Dispose()
        End Try

    End Sub

    Private Sub EliminarLinea()

        Try
            If Not dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
                Dim MensajeAviso As String = "Seleccione un Detalle"
                Mensaje(MensajeAviso, WinPopup1)
            Else
                dtDetalle.Rows(dgDetalle.CurrentRowIndex).Delete()
                AgregarNuevoDetalle()
                Call Totales()
                MostrarDataGrid()
            End If
        Catch exc As Exception
            Dim MensajeAviso As String = "Seleccione un Detalle"
            Mensaje(MensajeAviso, WinPopup1)
        End Try

    End Sub

    Private Sub CargarLineaDetalle()

        Dim fila As Integer = dgDetalle.CurrentRowIndex
        Label7.Tag = dtDetalle.Rows(fila).Item("CODVENTA")

        txtConta1.Tag = dtDetalle.Rows(fila).Item("CODPLANCUENTA")
        txtConta1.Text = dtDetalle.Rows(fila).Item("NUMPLANCUENTA")
        Label6.Text = dtDetalle.Rows(fila).Item("DESPLANCUENTA")

        Dim Imp As Decimal
        Imp = CType(dtDetalle.Rows(fila).Item("IMPORTEEXENTA"), Decimal)
        Me.TxtMoneda1.TextoSQL(Imp)
        Imp = CType(dtDetalle.Rows(fila).Item("IMPORTEGRAVADA"), Decimal)
        Me.TxtMoneda2.TextoSQL(Imp)

        ComboBox1.Tag = dtDetalle.Rows(fila).Item("MOVIMIENTO")
        ComboBox1.Text = dtDetalle.Rows(fila).Item("DESMOVIMIENTO")

        TextBox1.Tag = dtDetalle.Rows(fila).Item("CODTIPOGASTO")
        TextBox1.Text = dtDetalle.Rows(fila).Item("NUMTIPOGASTO")
        Label2.Text = dtDetalle.Rows(fila).Item("DESTIPOGASTO")

        TextBox2.Tag = dtDetalle.Rows(fila).Item("CODCENTRO")
        TextBox2.Text = dtDetalle.Rows(fila).Item("NUMCENTRO")
        Label15.Text = dtDetalle.Rows(fila).Item("DESCENTRO")

        TextBox17.Tag = dtDetalle.Rows(fila).Item("CODSUCURSAL")
        TextBox17.Text = dtDetalle.Rows(fila).Item("NUMSUCURSAL")
        Label12.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)

        Dim TotalexentadebeAnt As Decimal
        Dim TotalgravadadebeAnt As Decimal
        Dim TotalexentahaberAnt As Decimal
        Dim TotalgravadahaberAnt As Decimal

        TotalexentadebeAnt = 0
        TotalgravadadebeAnt = 0
        TotalexentahaberAnt = 0
        TotalgravadahaberAnt = 0

        Dim Totalexenta_debe As Decimal
        Dim Totalgravada_debe, Totalexenta_haber, Totalgravada_haber As Decimal

        Totalexenta_debe = 0
        Totalgravada_debe = 0
        Totalexenta_haber = 0
        Totalgravada_haber = 0

        Dim i As Integer
        For i = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i).Item("MOVIMIENTO") = 0 Then
                Totalexenta_debe = Totalexenta_debe + CType(dtDetalle.Rows(i).Item("IMPORTEEXENTA"), Decimal)
                Totalgravada_debe = Totalgravada_debe + CType(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"), Decimal)
            Else
                Totalexenta_haber = Totalexenta_haber + CType(dtDetalle.Rows(i).Item("IMPORTEEXENTA"), Decimal)
                Totalgravada_haber = Totalgravada_haber + CType(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"), Decimal)
            End If
        Next

        If ComboBox1.Tag = 0 Then
            TotalexentadebeAnt = (TotalExentaDebe - Totalexenta_debe) + CType(Me.TxtMoneda1.Text, Decimal)
            TotalgravadadebeAnt = (TotalGravadaDebe - Totalgravada_debe) + CType(Me.TxtMoneda2.Text, Decimal)
        Else
            TotalexentahaberAnt = (TotalExentaHaber - Totalexenta_haber) + CType(Me.TxtMoneda1.Text, Decimal)
            TotalgravadahaberAnt = (TotalGravadaHaber - Totalgravada_haber) + CType(Me.TxtMoneda2.Text, Decimal)
        End If

        TxtMoneda3.TextoSQL(TotalexentadebeAnt)
        TxtMoneda4.TextoSQL(TotalgravadadebeAnt)
        TxtMoneda5.TextoSQL(TotalexentahaberAnt)
        TxtMoneda6.TextoSQL(TotalgravadahaberAnt)

    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click

        AgregarDetalle()

    End Sub

    Private Sub LinkLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click

        EliminarLinea()

    End Sub

    Private Sub LinkLabel1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Enter

        If Control.MouseButtons = MouseButtons.None Then
            AgregarDetalle()
        End If

    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        If CType(TxtMoneda3.Text, Decimal) > 0 Or CType(TxtMoneda4.Text, Decimal) > 0 Or CType(TxtMoneda5.Text, Decimal) > 0 Or CType(TxtMoneda6.Text, Decimal) > 0 Then
            Dim MensajeAviso As String = "Existen diferencias"
            Mensaje(MensajeAviso, WinPopup1)
            ComboBox1.Focus()
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Close()

    End Sub
    Private Sub Totales()

        Dim TotalexentadebeAnt As Decimal
        Dim TotalgravadadebeAnt As Decimal
        Dim TotalexentahaberAnt As Decimal
        Dim TotalgravadahaberAnt As Decimal

        TotalexentadebeAnt = 0
        TotalgravadadebeAnt = 0
        TotalexentahaberAnt = 0
        TotalgravadahaberAnt = 0

        Dim Totalexenta_debe As Decimal
        Dim Totalgravada_debe, Totalexenta_haber, Totalgravada_haber As Decimal

        Totalexenta_debe = 0
        Totalgravada_debe = 0
        Totalexenta_haber = 0
        Totalgravada_haber = 0

        Dim i As Integer
        For i = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i).Item("MOVIMIENTO") = 0 Then
                Totalexenta_debe = Totalexenta_debe + CType(dtDetalle.Rows(i).Item("IMPORTEEXENTA"), Decimal)
                Totalgravada_debe = Totalgravada_debe + CType(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"), Decimal)
            Else
                Totalexenta_haber = Totalexenta_haber + CType(dtDetalle.Rows(i).Item("IMPORTEEXENTA"), Decimal)
                Totalgravada_haber = Totalgravada_haber + CType(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"), Decimal)
            End If
        Next

        TotalexentadebeAnt = TotalExentaDebe - Totalexenta_debe
        TotalgravadadebeAnt = TotalGravadaDebe - Totalgravada_debe
        TotalexentahaberAnt = TotalExentaHaber - Totalexenta_haber
        TotalgravadahaberAnt = TotalGravadaHaber - Totalgravada_haber

        TxtMoneda3.TextoSQL(TotalexentadebeAnt)
        TxtMoneda4.TextoSQL(TotalgravadadebeAnt)
        TxtMoneda5.TextoSQL(TotalexentahaberAnt)
        TxtMoneda6.TextoSQL(TotalgravadahaberAnt)

    End Sub
    Private Sub CargarComboBox()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("DEBE")
        ComboBox1.Items.Add("HABER")
        ComboBox1.SelectedIndex = 1
        ComboBox1.Tag = 1
    End Sub

    Private Sub ComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Validated
        If ComboBox1.Text = "DEBE" Then
            ComboBox1.Tag = 0
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label2.Text = ""
        Else
            ComboBox1.Tag = 1
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Length = 0 Then
            Exit Sub
        End If
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
        If TextBox17.Tag = 0 Then
            Dim MensajeAviso As String = "Codigo no existe...Verifique!!!"
            Mensaje(MensajeAviso, WinPopup1)
            TextBox17.Focus()
        Else
            Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo)
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim StringCadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = CShort(0)
        Else
            If keyAscii = 13 Then
                TextBox2.Focus()
            End If
            If keyAscii = 42 Then

                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", _
                        "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = MdBuscador.Campo_clave_tablas
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)

                    Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo)
                Else
                    TextBox17.Tag = 0
                    TextBox17.Text = ""
                    Label12.Text = ""
                End If
                keyAscii = 0
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = CShort(0)
        Else
            If keyAscii = 13 Then
                Me.TextBox1.Focus()
            End If

            If keyAscii = 42 Then

                MdBuscador.Buscar_Tabla("CENTROCOSTO", "DESCENTRO", _
                "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label15.Text = MdBuscador.Campo_descripcion_tablas
                End If
                keyAscii = 0
            End If
        End If

        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdAceptar, Me.TextBox2, Me.Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", Principal.EmpCodigo), Me.WinPopup1)
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub

    Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

    End Sub
End Class
End Namespace
