Namespace Stock
''' <summary>
''' What the return screen of the telephone stores calls and its files do not hold, as its siblings
''' (Devolucion_Telveza, DevolucionNeta) do it: the bindings cleared, the save (the return through
''' SentDevolucion.Devolucion.insertar, with the equipment, SIM and TPY cards it brings back), the
''' change and delete, and the moves through the company's returns.
''' </summary>
Partial Public Class DevolucionTORVELIX

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    ''' <summary>
    ''' Saves the return on screen (a new one, or the change that Modificar allowed), applies it to
    ''' the customer's account and offers its printing. The first missing field stops it.
    ''' </summary>
    Private Sub Grabar()
        If Falta(Val(TextBox2.Tag) = 0, "Ingrese un Cliente", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese un Comprobante", TextBox3,
                 TextBox4.Text.Trim = "", "Ingrese un Número", TextBox4, Not IsDate(Fecha1.FechaCadena), "Ingrese una fecha", Fecha1,
                 Val(TextBox6.Tag) = 0, "Ingrese una Moneda", TextBox6, Val(TxtMoneda1.TxtMonedaBase) = 0, "Ingrese una Cotizacion", TxtMoneda1,
                 Val(TextBox13.Tag) = 0, "Ingrese un Vendedor", TextBox13,
                 detDevolucion.Rows.Count = 0, "El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle", TextBox9) Then Exit Sub
        If cmdGrabar.Text = "&GrabarMod." Then
            If Not sentDevolucion.Modificar(CLng(TextBox1.Text), CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox11.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text.Trim,
                                            Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase,
                                            TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, CStr(Val(TextBox7.Tag)), "0", detDevolucion) Then
                Mensajes("El registro no se ha modificado, vuelva a intentarlo")
                Exit Sub
            End If
        Else
            ParametrosContables()
            TextBox1.Text = CStr(sentDevolucion.insertar(CLng(TextBox6.Tag), UsuCodigo, EmpCodigo, CInt(TextBox11.Tag), CLng(TextBox2.Tag), CInt(TextBox3.Tag), TextBox4.Text.Trim,
                                                         CDate(Fecha1.FechaCadena), TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase,
                                                         TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, CStr(Val(TextBox7.Tag)), "0",
                                                         detDevolucion, IpMaquina, CLng(TextBox13.Tag), TextBox4.Text.Trim, TextBox20.Text.Trim, "",
                                                         CStr(IVA_COMPRAS), CStr(IRE_COMPRAS), CStr(IRP_RSP_COMPRAS), CStr(NOIMPUTA_COMPRAS), "", "", 0, "", "0"))
            If TextBox1.Text = "0" Then
                Mensajes("El registro no se ha grabado, vuelva a intentarlo")
                Exit Sub
            End If
            Aplicacion()
        End If
        sentDevolucion.GuardarSeries(CLng(TextBox1.Text), detDsn, detSimcard, detTarjetas)
        Mensajes("Registro grabado correctamente")
        ImprimirComprobante()
        CargarDatos = True
        HabilitarBotones()
        cmdGrabar.Text = ""
    End Sub

    Private Sub Cancelar()
        detDevolucion.Clear()
        LimpiarDetalle()
        Limpiar()
        HabilitarBotones()
    End Sub

    ''' <summary>Deletes the return on screen, unless a receipt already applied it; its lines leave the branch's stock.</summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        If funcion.Maximo("CODCOBRANZA", "NOTACREDITO WHERE CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMNOTACREDITO = " & Val(TextBox4.Text) & " ") > 0 Then
            Mensajes("Esta devolución no se puede eliminar porque ya afectó a la cuenta del Cliente!!!")
            Exit Sub
        End If
        If MsgBox("Desea eliminar el Comprobante", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        If sentDevolucion.eliminar_TELVEZA(CLng(TextBox1.Text), CLng(Val(TextBox11.Tag)), detDevolucion) Then
            Mensajes("Registro eliminado correctamente")
            CargarDatos = True
            Cancelar()
        Else
            Mensajes("El registro no se ha eliminado")
        End If
    End Sub

    Private Sub Primero()
        Mover(0, False)
    End Sub

    Private Sub Anterior()
        Mover(-1, True)
    End Sub

    Private Sub Siguiente()
        Mover(1, True)
    End Sub

    Private Sub Ultimo()
        Mover(-1, False)
    End Sub

    ''' <summary>
    ''' Moves through the company's returns (read again after a save or a delete): by paso when
    ''' relativo, else to the first (0) or the last (-1); the return reached is shown with its lines.
    ''' </summary>
    Private Sub Mover(ByVal paso As Integer, ByVal relativo As Boolean)
        If CargarDatos Then
            dtCodigo = sentDevolucion.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If
        Dim lista As BindingManagerBase = BindingContext(dtCodigo)
        lista.Position = If(relativo, lista.Position + paso, If(paso < 0, lista.Count - 1, 0))
        If lista.Count > 0 Then AsignarDataBinds()
    End Sub

End Class
End Namespace
