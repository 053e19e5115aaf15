' Handles the printing and confirmation side of a sales-entry form. Field validators check the
' payment condition, collection type and job site codes typed by the user, and the warning dialogs
' leave the user's typed answer in the shared sino field. Printing starts in cmdImprimir_Click,
' which checks permission and that a sale is loaded, and then calls ImprimirComprobante2. That
' method resolves printer names, loads stamp data through traerdatosempresa and hands off to
' Impfactura2, which prints three copies and flags the sale as printed. The methods pass data
' through the form fields dr, nomImpresora, nomImpresora2, Timbrado, HabTimbrado, iniciovigencia,
' finvigencia and sino rather than through return values.
Option Compare Text

Imports System.Data.SqlClient
Imports Funcion
Imports SentDetallePc
Imports LaMarvin.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Warns that local stock is short and stores the reply, trimmed and uppercased, in sino for
    ''' the caller to test. The figure for other branches is the total minus the local amount:
    ''' CantStock 3.456 and CantStockTotal 10 display 3.46 here and 6.54 elsewhere.
    ''' </summary>
    Private Sub confirmarVentaMercaderiaSinStockParcial(ByVal CantStock As Decimal, ByVal CantStockTotal As Decimal)
        Dim FMensajeSiNo As New frmMensajeSiNo
        sino = ""
        FMensajeSiNo.TextBox19.Focus()
        FMensajeSiNo.Text = "ADVERTENCIA "
        FMensajeSiNo.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        FMensajeSiNo.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        FMensajeSiNo.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        FMensajeSiNo.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        FMensajeSiNo.ShowDialog()
        ' The reply must be read before Dispose, since the dialog's textbox is gone afterwards.
        sino = FMensajeSiNo.TextBox19.Text.Trim.ToUpper
        FMensajeSiNo.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImprimirComprobante()
    End Sub
    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. Validar_Tabla returns the condition's code into Tag,
    ''' and 0 means no match for this company.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If cmdGrabar.Enabled Then
            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago") : TextBox20.Focus() : Exit Sub
            Else
                TextBox20.Text = TextBox20.Text.ToUpper
                Label40.Text = ""
                TextBox20.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox20.Text, EmpCodigo, True)
                If TextBox20.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!") : TextBox20.Focus()
                Else
                    Label40.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox20.Text, EmpCodigo, True)
                    ' Together with the next check, this accepts a condition code equal to
                    ' TextBox3.Tag, or any higher code when TextBox3.Tag is 2. For example, Tag 2
                    ' with condition 3 passes, but Tag 1 with condition 3 or Tag 3 with condition
                    ' 1 is rejected.
                    If TextBox3.Tag < TextBox20.Tag Then
                        If TextBox3.Tag <> 2 Then
                            Mensaje("Modalidad de pago no corresponde al comprobante!")
                            TextBox20.Focus()
                            Exit Sub
                        End If
                    End If
                    If TextBox3.Tag > TextBox20.Tag Then
                        Mensaje("Modalidad de pago no corresponde al comprobante!")
                        TextBox20.Focus()
                        Exit Sub
                    End If
                    ' Locks the field once it is accepted, so a later edit cannot bypass the
                    ' comprobante check above.
                    TextBox20.ReadOnly = True
                End If
            End If
        End If
    End Sub

    Private Sub TextBox30_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox30.TextChanged

    End Sub

    ''' <summary>
    ''' Validates only when the save button shows the "&amp;Grabar" caption, in addition to being
    ''' enabled.
    ''' </summary>
    Private Sub TextBox30_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Then
                TextBox30.Text = TextBox30.Text.ToUpper
                Label41.Text = ""
                ' The column argument carries an extra CAJA = 1 condition, so only collection
                ' types with that flag are matched.
                TextBox30.Tag = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", " CAJA = 1 AND NUMFORCOBRO", TextBox30.Text, EmpCodigo, True)
                ' For comprobante codes 16, 2 and 44, the lookup result is not checked, so any
                ' entry is left as typed and Label41 stays blank.
                If TextBox3.Tag = 16 Or TextBox3.Tag = 2 Or TextBox3.Tag = 44 Then
                    Exit Sub
                End If
                If TextBox30.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!") : TextBox30.Focus()
                Else
                    ' The description lookup uses NUMFORCOBRO without the CAJA filter.
                    Label41.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TextBox30.Text, EmpCodigo, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same yes/no pattern as the stock warning, here for rejected cheques; the caller reads the
    ''' answer from sino after this returns.
    ''' </summary>
    Private Sub mensajecheque()
        Dim FMensajeSiNo As New frmMensajeSiNo
        FMensajeSiNo.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        FMensajeSiNo.TextBox19.Focus()
        FMensajeSiNo.Text = "ADVERTENCIA "
        FMensajeSiNo.Label35.Text = "EL CLIENTE POSEE CHEQUES RECHAZADOS "
        FMensajeSiNo.Label1.Text = "¿DESEA CONTINUAR? "
        FMensajeSiNo.ShowDialog()
        sino = FMensajeSiNo.TextBox19.Text.Trim.ToUpper
        FMensajeSiNo.Dispose()
    End Sub
    ''' <summary>
    ''' Variant for cheques not yet deposited; the answer is again left in sino.
    ''' </summary>
    Private Sub mensajechequeND()
        Dim FMensajeSiNo As New frmMensajeSiNo
        FMensajeSiNo.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        FMensajeSiNo.TextBox19.Focus()
        FMensajeSiNo.Text = "ADVERTENCIA "
        FMensajeSiNo.Label35.Text = "EL CLIENTE POSEE CHEQUES NO DEPOSITADOS "
        FMensajeSiNo.Label1.Text = "¿DESEA CONTINUAR? "
        FMensajeSiNo.ShowDialog()
        sino = FMensajeSiNo.TextBox19.Text.Trim.ToUpper
        FMensajeSiNo.Dispose()
    End Sub
    ''' <summary>
    ''' Variant for a sale price below cost; the answer is again left in sino.
    ''' </summary>
    Private Sub mensajecosto()
        Dim FMensajeSiNo As New frmMensajeSiNo
        FMensajeSiNo.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        FMensajeSiNo.TextBox19.Focus()
        FMensajeSiNo.Text = "ADVERTENCIA "
        FMensajeSiNo.Label35.Text = "EL PRECIO DE VENTA ES MENOR AL COSTO DEL PRODUCTO "
        FMensajeSiNo.Label1.Text = "¿DESEA CONTINUAR? "
        FMensajeSiNo.ShowDialog()
        sino = FMensajeSiNo.TextBox19.Text.Trim.ToUpper
        FMensajeSiNo.Dispose()
    End Sub
    ''' <summary>
    ''' Resolves codcompro from numcompro, then fills the stamp number, its enabled flag and its
    ''' validity dates that Impfactura2 passes to the report. Any exception ends the method
    ''' silently, leaving those fields as they were.
    ''' </summary>
    Public Sub traerdatosempresa()
        Try
            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & numcompro & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If
            ' Queries with IpMaquina2, unlike traerimpresora, which uses IpMaquina.
            dr = sentdetpc.Ultimo(codcompro, IpMaquina2, EmpCodigo, SucCodigo)
            Try
                ' If several rows come back, the values of the last row read are the ones kept.
                While dr.Read()
                    Timbrado = dr.Item("NROTIMBRADO")
                    HabTimbrado = dr.Item("HABTIMBRADO")
                    iniciovigencia = dr.Item("FECHAVALIDEZINICIO")
                    finvigencia = dr.Item("FECHAVALIDEZFIN")
                End While

            Catch
            Finally
                dr.Close()
            End Try


        Catch
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Prints three copies, with i running from 1 to 3. Copies 1 and 2 go to nomImpresora and copy
    ''' 3 to nomImpresora2, and i is also passed to the data source so each copy's data can differ.
    ''' </summary>
    Public Sub Impfactura2(ByVal nomImpresora As String, ByVal nomImpresora2 As String)
        Dim i As Integer
        Dim mPath As String
        Dim mFileName As String

        Dim objsistema As Funcion.Sistema = New Funcion.Sistema
        Dim objreporte As SentInformes.Informes = New SentInformes.Informes()
        i = 1
        Do
            mPath = objsistema.AppPath(False)
            Try
                ' When the application path ends in "bin" (in any case, because of Option Compare
                ' Text), four characters are dropped. For example, "C:\App\bin" becomes "C:\App",
                ' so the .rpt and .xsd files are taken from the parent folder.
                Dim subpath As String = mPath.Substring(mPath.Length - 3, 3)
                If subpath = "bin" Then
                    mPath = mPath.Substring(0, mPath.Length - 4)
                End If
            Finally
            End Try
            mFileName = mPath
            mFileName = mFileName & "\impFacturaAutoimpresor.rpt"
            Dim rd As New ReportDocument
            rd.Load(mFileName)
            ' mPath is reused here as the schema path handed to the data-building call.
            mPath += "\DsBalance.xsd"
            rd.SetDataSource(objreporte.Impfacturaautoimpresorfinal2(mPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, canDecimales, TextBox25.Text, sino, Timbrado, HabTimbrado, iniciovigencia, finvigencia, i, TextBox20.Text))
            Select Case i
                Case 1 : rd.PrintOptions.PrinterName = nomImpresora
                Case 2 : rd.PrintOptions.PrinterName = nomImpresora
                Case 3 : rd.PrintOptions.PrinterName = nomImpresora2
            End Select
            ' Prints one copy, uncollated, with start and end page 0, which tells Crystal Reports
            ' to print all pages.
            rd.PrintToPrinter(1, False, 0, 0)
            rd.Close()
            rd.Dispose()
            i = i + 1
        Loop Until i > 3
        ' Runs only after all three copies have been sent. CLng throws if TextBox1 does not hold a
        ' number.
        sentFuncion.ExecuteScalar("UPDATE VENTAS SET IMPRESO=1 where CODVENTA = " & CLng(TextBox1.Text) & " ")
    End Sub
    Private Sub traerimpresora()
        ' This local codcompro hides the form-level field, so that field is not changed here. The
        ' lookup uses the text in TextBox3, not its Tag.
        Dim codcompro As Integer = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
        Try
            dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read()
                    nomImpresora = dr.Item("impresora")
                    nomImpresora2 = dr.Item("impresora2")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' After the user confirms, printer names come from traerimpresora, then a discount
    ''' confirmation runs if porcen is positive. If no printer was found, a second lookup by
    ''' TextBox3.Tag is tried; printing goes ahead only with a non-empty printer name.
    ''' </summary>
    Private Sub ImprimirComprobante2()
        Dim FMensaje As New frmMensaje
        FMensaje.lblMensaje.Text = "Desea imprimir este Comprobante"
        FMensaje.ShowDialog()
        If FMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            traerimpresora()
            sino = ""
            If porcen > 0 Then
                confirmarImpresiondescuento()
            End If
            If nomImpresora = "" Then
                Try

                    ' Fallback lookup that uses TextBox3.Tag directly as the comprobante code, for
                    ' when the lookup by text found no printer.
                    dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read()
                            nomImpresora = dr.Item("impresora")
                            nomImpresora2 = dr.Item("impresora2")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try

                Catch
                    Exit Sub
                End Try
            End If

            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                traerdatosempresa()
                Impfactura2(nomImpresora, nomImpresora2)
            End If
        End If
        ' Disposed whatever the user answered, since it was created for this single prompt.
        FMensaje.Dispose()
    End Sub
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        ModuloCodigo = "ReimprimirFactura"
        ' A result of 0 from the menu permission check means the current user may not reprint.
        If sentFuncion.Entrar_OpciondeMenu(UsuCodigo, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
            MsgBox("Acceso Denegado... Usted no puede reimprimir comuniquese con el administrador!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        ' Val gives 0 for text that is not numeric (for example "abc"), so that case is also
        ' caught here.
        If Val(TextBox1.Text) = 0 Then
            Mensaje("No se ha seleccionado una venta para imprimir")
            Exit Sub
        End If

        Dim impreso As Integer = CInt(sentFuncion.ExecuteScalar("select isnull(IMPRESO, 0) from VENTAS where CODVENTA = " & CLng(Val(TextBox1.Text)) & " "))

        ' Re-runs the comprobante validation so that TextBox3.Tag is current before
        ' ImprimirComprobante2 reads it for its fallback printer lookup.
        TextBox3_Validated(Me, Nothing)
        ImprimirComprobante2()
    End Sub
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox7. '*' opens a search over the job sites of the client held in
    ''' TextBox2.Tag; a key of "0" means nothing was picked, and the field is then left unchanged.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla_Ultimo("OBRA", "DESOBRA", "CODOBRA", "NUMOBRA", "Buscar Obra de Cliente", "CODCLIENTE = " & Me.TextBox2.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                Me.TextBox26.Tag = Val(MdBuscador.Campo_clave_tablas)
                Me.TextBox26.Text = MdBuscador.Campo_numero_tablas
                Me.Label48.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
            Exit Sub
        End If
        ' A NUL character is swallowed so that it never reaches the textbox.
        If KeyAscii = 0 Then
            e.Handled = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' An empty entry clears the description and moves on to TextBox7. Otherwise the job site must
    ''' belong to the client in TextBox2.Tag.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If cmdGrabar.Enabled Then
            If TextBox26.Text = "" Then
                Label48.Text = ""
                TextBox7.Focus()
            Else
                TextBox26.Text = TextBox26.Text.ToUpper
                Label48.Text = ""
                ' Single quotes are doubled, so an entry such as O'B stays inside the SQL literal.
                TextBox26.Tag = sentFuncion.ExecuteScalar("SELECT CODOBRA FROM OBRA WHERE CODCLIENTE = " & TextBox2.Tag & " AND NUMOBRA = '" & TextBox26.Text.Replace("'", "''") & "'")
                If TextBox26.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox26.Text = ""
                    TextBox26.Focus()
                Else
                    ' The description is looked up by the job site code found above.
                    Label48.Text = sentFuncion.Descripcion_Tabla("DESOBRA", "OBRA", "CODOBRA", TextBox26.Tag, EmpCodigo, True)
                End If
            End If
        End If
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub
    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
