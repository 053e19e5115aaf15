Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Namespace stock
Partial Public Class TransferenciaCheck
    Inherits System.Windows.Forms.Form

    Private Color1 As String
    Private Color2 As String
    Private dr As SqlDataReader
    Private CantidadTransferida As Decimal

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case Windows.Forms.Keys.Down

                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
            ' Para que no informe cuando se carga el formulario con un registro
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
                Exit Sub
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TextBox12.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper

        Label1.Text = ""


        Dim Cod_Tabla As Long

        Cod_Tabla = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo, True)

        TextBox2.Tag = Cod_Tabla

        If Cod_Tabla = 0 Then

            Mensaje("Codigo no existe...Verifique!!!")


            TextBox2.Focus()

        Else

            If TextBox7.Text = TextBox2.Text Then

                Mensaje("El origen no puede ser igual al destino...Verifique!!!")

                TextBox2.Focus()
                Exit Sub

            End If

            Dim Descripcion As String

            Descripcion = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo, True)

            Label1.Text = Descripcion

        End If

    End Sub

    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            TextBox3.Focus()

        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas = 0 Then

                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label1.Text = ""


            Else

                TextBox2.Tag = Campo_clave_tablas

                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)

                Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)

            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        TextBox7.Text = TextBox7.Text.ToUpper

        Label6.Text = ""


        Dim Cod_Tabla As Long

        Cod_Tabla = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, EmpCodigo, True)

        TextBox7.Tag = Cod_Tabla

        If Cod_Tabla = 0 Then

            Mensaje("Codigo no existe...Verifique!!!")


            TextBox7.Focus()

        Else

            If TextBox7.Text = TextBox2.Text Then

                Mensaje("El origen no puede ser igual al destino...Verifique!!!")

                TextBox7.Focus()
                Exit Sub

            End If

            Dim Descripcion As String

            Descripcion = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, EmpCodigo, True)

            Label6.Text = Descripcion

        End If

    End Sub

    Private Sub Textbox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then

            TextBox8.Focus()

        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then

                TextBox7.Tag = Campo_clave_tablas  'Numero de Codigo
                TextBox7.Text = Campo_numero_tablas  'Numero Visible
                Label6.Text = Campo_descripcion_tablas



            End If

            e.Handled = True

        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up

                TextBox2.Focus()

            Case Windows.Forms.Keys.Down

                TextBox3.Focus()
            Case Else

        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up

                TextBox12.Focus()

            Case Windows.Forms.Keys.Down
                txtFocus.Focus()
            Case Else

        End Select
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        '************************************************
        '       Solo si se puede transferir 
        '       Venta existe en stock 
        '
        '*************************************************


        dr = senttransferencia.Producto_Sucursal(TextBox9.Tag, TextBox2.Tag)

        Dim ValSalir As Decimal
        Dim PROcantidad, PROImporte As Decimal

        PROcantidad = CDec(TxtMoneda3.Text)

        While dr.Read

            ValSalir = dr("cantidad")

            If ValSalir = 0 Then
                Mensaje("Este producto no tiene existencia en Sucursal de origen...Verifique!!!")
            Else

                If TxtMoneda3.Text > ValSalir Then

                    Mensaje("Este producto no tiene suficiente existencia en Sucursal de origen...Verifique!!!")

                End If

            End If

        End While

        '******************************************************************************

        If TxtMoneda3.Text.Length = 0 Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = 0
        End If

        PROcantidad = CDec(TxtMoneda3.Text)
        PROImporte = CDec(TxtMoneda4.Text)
        TxtMoneda6.TextoText(PROcantidad * PROImporte)
        dr.Close()
        '**********************************************************
        '*          Validacion de Cantidad
        '**********************************************************

        If TextBox8.Text.Trim <> "" Then

            Dim Cant_Ori As Decimal = sentFuncion.Validar_CantidadOrdenTR("CANTIDAD", "ORDENTRANSFERDETALLE", "CODORDENTRANSFER = " & TextBox8.Tag & " AND  CODPRODUCTO ", TextBox9.Tag)
            Dim Cant_Procad As Decimal = sentFuncion.Validar_CantidadOrdenTR("ISNULL(SUM(OD.CANTIDAD),0)", "ORDENESTRANFERENCIAS OD ", " OD.CODORDENTRANSFER = " & TextBox8.Tag & " AND  OD.CODPRODUCTO", TextBox9.Tag)

            Dim cant_necesaria As Decimal = Cant_Ori - Cant_Procad

            If cmdGrabar.Text <> "&GrabarMod." Then

                If PROcantidad > cant_necesaria Then
                    Mensaje("La cantidad a transferir debe ser menor o igual a " & cant_necesaria & " ")
                    TxtMoneda3.Focus()
                End If

            Else
                If PROcantidad > CantidadTransferida Then
                    Mensaje("La cantidad a transferir debe ser menor o igual a " & CantidadTransferida & " ")
                    TxtMoneda3.Focus()
                End If

            End If


        End If
        '*****************************************************

    End Sub

    Private Sub Transferencia_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ejecutable As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = ejecutable.Location
        Dim Carpeta As String = Ruta

        Carpeta = Path.GetDirectoryName(Ruta)

        Dim f As New System.IO.FileInfo(Carpeta + "\ElriVo.xml")

        Dim dom As New XmlDocument()

        dom.Load(f.FullName)
        Dim nodo As XmlNode
        For Each nodo In dom("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "Transferencia" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "TransferenciaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "TransferenciaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo

        dom.Save(f.FullName)
    End Sub
    Private Sub ImprimirComprobante()

        Dim XF As New frmMensaje

        '**********************************************************************

        XF.lblMensaje.Text = "Desea imprimir este Comprobante"
        XF.ShowDialog()

        If XF.DialogResult = Windows.Forms.DialogResult.Yes Then


            If nomImpresora = "" Then

                Try

                    dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)

                    Try

                        While dr.Read()


                            nomImpresora = dr("impresora")

                        End While

                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch

                End Try

            End If

            If nomImpresora = "" Then

                Mensaje("No ha seleccionado una impresora")
                XF.Dispose()
                Exit Sub

            End If

            PrintReport(nomImpresora)

        End If

        XF.Dispose()


    End Sub
    Private Sub PrintReport(ByVal printerName As String)

        Dim Report As New imptransferencia
        Dim Margins As PageMargins


        Margins = Report.PrintOptions.PageMargins

        Margins.bottomMargin = 350
        Margins.leftMargin = 350
        Margins.rightMargin = 350
        Margins.topMargin = 350

        Report.PrintOptions.ApplyPageMargins(Margins)

        '**************************************
        Report.SetDataSource(Impcomprobante)
        '***************************************************
        Report.PrintOptions.PrinterName = printerName
        Report.PrintToPrinter(1, False, 0, 0)
        Report.Close()
        Report.Dispose()


    End Sub

    Public Function Impcomprobante() As DataSet
        Dim Namedoc As String
        Dim imp As New Funcion.Sistema
        Dim info As New SentInformes.Informes
        Dim Inf As VerInformes

        Inf = New VerInformes

        Namedoc = imp.AppPath(False)

        Try

            Dim Ultimo As String = Namedoc.Substring(Namedoc.Length - 3, 3)
            If Ultimo = "bin" Then Namedoc = Namedoc.Substring(0, Namedoc.Length - 4)

        Finally

        End Try

        Namedoc = Namedoc & "\DsBalance.xsd"

        Return info.ImpTransferencia(Namedoc, Principal.EmpCodigo, Principal.EmpDescripcion, SucCodigo, SucDescripcion, Val(TextBox1.Text))

    End Function

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BuscarXNumero()
    End Sub
    Sub BuscarXNumero()
        Buscar_Tabla_Ultimo("TRANFERENCIA", "CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "CODTRANSFERENCIA", "NUMTRANSFERENCIA", "Buscar Transferencia", "", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not Campo_clave_tablas = 0 Then

            TextBox1.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)

            CargarDatos = True

            CargarDetalle()

        End If


    End Sub
    Private Sub BuscarProductos()
        Dim PROVenderUnidad As String

        PROVenderUnidad = TxtMoneda1.Text

        PROVenderUnidad = PROVenderUnidad.Replace(".", "")
        PROVenderUnidad = PROVenderUnidad.Replace(",", ".")

        If PROVenderUnidad = "0" Then PROVenderUnidad = "1"

        Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "", "", "")

        If Not Campo_clave_tablas = 0 Then

            TextBox9.Tag = Campo_clave_tablas  'Numero de Codigo
            TextBox9.Text = Campo_numero_tablas
            TextBox10.Text = Campo_descripcion_tablas

        End If

    End Sub
#Region "Buscar desde TextBox"

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then

            KeyAscii = 0

        Else

            If KeyAscii = 13 Then TextBox11.Focus()

            If KeyAscii = 42 Then

                Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA O INNER JOIN VENTAS V  ON O.CODVENTA = V.CODVENTA INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE", " RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)", _
                                    " O.CODORDENTRANSFER", "RTRIM(O.NUMORDEN)", _
                                    " Buscar Orden", "O.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10), O.FECHA, 103)", _
                           "Fecha", "", "", "", "", "", "", "", "")


                If Campo_clave_tablas = 0 Then

                    TextBox8.Tag = 0
                    TextBox8.Text = ""
                    Label14.Text = ""
                    Label15.Text = ""

                Else

                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMORDEN", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", Campo_clave_tablas, EmpCodigo, True)

                    Dim numcliente As Long
                    Dim renu As Long

                    renu = sentFuncion.Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", Campo_clave_tablas, EmpCodigo, True)

                    numcliente = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", renu, EmpCodigo, True)
                    Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", numcliente, EmpCodigo, True)
                    Label15.Text = ""

                End If

                e.Handled = True

            End If

        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        Dim MensajeValidacion As String

        MensajeValidacion = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label14, "CODORDENTRANSFER", "ORDENTRANSFERENCIA", "NUMORDEN", "NUMORDEN", EmpCodigo)

        If Not MensajeValidacion = 0 Then

            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label14, "CODORDENTRANSFER", "ORDENTRANSFERENCIA", "NUMORDEN", "NUMORDEN", EmpCodigo))

        End If

        If TextBox8.Text.Trim <> "" Then

            Dim numcliente, renu As Long

            renu = sentFuncion.Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, EmpCodigo, True)
            numcliente = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", renu, EmpCodigo, True)
            Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", numcliente, EmpCodigo, True)
            Label15.Text = sentFuncion.Descripcion_Tabla("RTRIM(CONVERT(VARCHAR(10), FECHAVENTA, 103))", "VENTAS", "CODVENTA", renu, EmpCodigo, True)

            If cmdGrabar.Enabled Then
                DetalleOrden()
            End If

            TextBox7.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, EmpCodigo, True)
            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", " CODSUCURSAL", TextBox7.Tag, EmpCodigo, True)

            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, EmpCodigo, True)

            TextBox2.Tag = sentFuncion.Descripcion_Tabla("SUCURSALDESTINATARIO", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, EmpCodigo, True)
            TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", " CODSUCURSAL", TextBox2.Tag, EmpCodigo, True)

            Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo, True)

        End If


    End Sub

#End Region
End Class
End Namespace
