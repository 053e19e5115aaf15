Imports System.Data.SqlClient
Imports MetroFramework
Imports vb = Microsoft.VisualBasic
Imports BD.Conexion
Imports sentCobrador
Imports sentVentas
Imports sentInformes
Imports FacturacionElectronica
Imports CrystalDecisions.CrystalReports.Engine
Imports FacturacionElectronica.ClsPlantillaPdf

Namespace stock
Partial Public Class VentasCaja
    Inherits System.Windows.Forms.Form

#Region "ANULAR"


    Private Async Sub Anular()

        'FUNCION PARA VERIFICAR EL PRIVILEGIO    
        If Principal.UsuNivel = 1 Then

            If TextBox1.Text.Length > 0 Then
                Dim Id As Long = CType(TextBox1.Text, Long)
                If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Id & " ") > 0 Then
                    Call Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Call Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
                    Exit Sub
                End If

                If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                    Call Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
                    Exit Sub
                End If


                'FUNCION PARA VERIFICAR QUE EL ESTADO DE LA VENTA "A" - Anulado
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo) = 1 Then
                    Call Mensaje("Esta venta ya está anulada")
                    Exit Sub
                End If

                Dim frmPrm As New frmMensaje
                frmPrm.lblMensaje.Text = "Desea anular el Comprobante"
                frmPrm.ShowDialog()

                If frmPrm.DialogResult = Windows.Forms.DialogResult.Yes Then

                    Dim ticomprobant As Integer
                    ticomprobant = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA =" & Me.TextBox1.Text & " -----", 1, 1)

                    Dim tiEle As Integer
                    tiEle = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", ticomprobant, 1)

                    If tiEle Then
                        Dim cdc As String
                        cdc = sentFuncion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA =" & Me.TextBox1.Text & " -----", 1, 1)
                        Dim motiv As New FacturacionElectronica.frmMotivoCancelacion(0)
                        motiv.ShowDialog()
                        If motiv.DialogResult = DialogResult.Yes Then
                            Dim res As Boolean = Await FacturacionElectronica.Cancelacion.AnularComprobante(cdc, motiv.cbxMotivoSET.Text, CType(motiv.cbxMotivoSET.SelectedValue, Integer), Me.TextBox4.Text.Trim.Substring(0, 3), VentaDE.getDatosTabla)

                            If res = True Then
                                Dim nroVenta As String = TextBox1.Text
                                Dim correo As Task = New Task(Sub()
                                                                  Try
                                                                      EnviarCorreoAnulacion(nroVenta, cdc, 1)
                                                                  Catch ex As Exception
                                                                  End Try
                                                              End Sub)
                                correo.Start()
                            Else
                                motiv.Dispose()
                                frmPrm.Dispose()
                                Exit Sub
                            End If
                        Else
                            motiv.Dispose()
                            frmPrm.Dispose()
                            Exit Sub
                        End If
                        motiv.Dispose()
                    End If

                    If sentVentas.anular(TextBox1.Text,
                    Me.TextBox17.Tag,
                    Me.detVentas,
                    Me.detCobranza,
                    EmpCodigo,
                    Me.TextBox6.Tag,
                    TxtMoneda1.TxtMonedaBase,
                    TxtMoneda2.TxtMonedaBase,
                    TextBox4.Text,
                    Me.TextBox3.Tag,
                    UsuCodigo,
                    TextBox5.Text,
                    TxtMoneda12.TxtMonedaBase,
                    Me.TextBox2.Tag) Then
                        Call Mensaje("Comprobante anulado correctamente")
                        Me.CargarDatos = True
                        limpiar()
                        limpiarDetalle()
                        MakeDataStyle()
                        dgDetalle.DataSource = myDataSet.tables("detVentas")
                    Else
                        Call Mensaje("El registro no se ha anulado")
                    End If
                End If
                frmPrm.Dispose()
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para Anular esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
    End Sub

#End Region

End Class
End Namespace
