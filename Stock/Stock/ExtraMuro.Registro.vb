Namespace Stock
''' <summary>
''' The outing sheet's (Planilla de ExtraMuro) main part that its files lack: clearing the sheet and
''' the patient's line, the buttons' states, a new sheet, changing one and saving it through
''' SentExtrasMuros (its doctor, technician, city, neighbourhood, date, branch, number and shift, as
''' the sheet's browse binds them, and its patients' lines, detAjustes).
''' </summary>
Partial Public Class ExtraMuro

    ''' <summary>The company's decimals and the branch the sheets' numbers belong to.</summary>
    Private Sub Configuraciones()
        Candecimales = CInt(Val(CANDECIMALESIMPORTE))
        codSucursalPertenece = CLng(Val(SucCodigoPertenece))
    End Sub

    ''' <summary>Empties the sheet's header and its lines.</summary>
    Sub Limpiar()
        LimpiarDatabinds()
        For Each c As Control In {Textbox4, txtNumSucursal, lblDescripSucursal, TextBox3, Label20, TextBox7, Label29, TextBox2, Label7, TextBox6, TextBox18, TextBox35, Label63, Label12}
            c.Text = ""
            c.Tag = Nothing
        Next
        Fecha1.Text = ""
        detAjustes.Rows.Clear()
        eliminarlinea = 0
        limpiarDetalle()
    End Sub

    ''' <summary>Empties the patient's line being typed (the fields MakeDataSet reads).</summary>
    Sub limpiarDetalle()
        For Each c As Control In {TextBox5, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12, TextBox14, TextBox17, TextBox19, TextBox20, TextBox21, TextBox22, TextBox23,
                                  TextBox24, TextBox26, TextBox27, TextBox28, TextBox29, TextBox30, TextBox38, TextBox39, TextBox42, TextBox43, TextBox45, TextBox46,
                                  TextBox47, TextBox48, TextBox49, TextBox50, Label13, Label18, Label23, Label26, Label32, Label33, Label34, Label38, Label43, Label45,
                                  Label48, Label51, Label67, Label68, Label78, Label79, Label80, Label81, Label82, Label86}
            c.Text = ""
            c.Tag = Nothing
        Next
        EstadoDetalle = 0
    End Sub

    Sub LimpiarDatabinds()
        For Each c As Control In {Textbox4, txtNumSucursal, lblDescripSucursal, TextBox3, Label20, Fecha1, TextBox7, Label29, TextBox2, Label7, TextBox6, TextBox18, TextBox35, Label63, Label12}
            c.DataBindings.Clear()
        Next
    End Sub

    Sub LimpiarDatabindsMoneda()
        For Each c As Control In {TxtMoneda2, TxtMoneda3, TxtMoneda4, TxtMoneda15}
            c.DataBindings.Clear()
        Next
    End Sub

    ''' <summary>Browsing: the navigation buttons on, saving off.</summary>
    Sub HabilitarBotones()
        Botones(False)
    End Sub

    ''' <summary>Editing: saving and cancelling on, the navigation off.</summary>
    Sub DeshabilitarBotones()
        Botones(True)
    End Sub

    Private Sub Botones(ByVal editando As Boolean)
        For Each b As Button In {cmdNuevo, cmdModificar, cmdEliminar, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdBuscar}
            b.Enabled = Not editando
        Next
        cmdGrabar.Enabled = editando
        cmdCancelar.Enabled = editando
    End Sub

    ''' <summary>A new sheet of the user's branch, dated today.</summary>
    Private Sub Nuevo()
        Limpiar()
        txtNumSucursal.Tag = SucCodigo
        txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        lblDescripSucursal.Text = SucDescripcion
        Fecha1.Text = Today.ToShortDateString
        cmdGrabar.Text = "&Grabar"
        DeshabilitarBotones()
        TextBox3.Focus()
    End Sub

    ''' <summary>Opens the sheet shown for changes.</summary>
    Private Sub Modificar()
        If Val(Textbox4.Tag) = 0 Then Exit Sub
        cmdGrabar.Text = "&Grabar Mod."
        DeshabilitarBotones()
        TextBox3.Focus()
    End Sub

    ''' <summary>Saves the sheet: a new one (its number comes back in Textbox4) or the changes of the one shown.</summary>
    Private Sub Grabar()
        If Val(TextBox3.Tag) = 0 OrElse Val(txtNumSucursal.Tag) = 0 OrElse Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese el médico, la sucursal y la fecha de la planilla", WinPopup1)
            Exit Sub
        End If
        Dim grabado As Boolean
        If cmdGrabar.Text = "&Grabar" Then
            Dim codigo As Long = SentExtrasMuros.Insertar(CLng(Val(TextBox3.Tag)), CLng(Val(TextBox7.Tag)), CStr(Val(TextBox2.Tag)), Fecha1.FechaCadena, CLng(Val(txtNumSucursal.Tag)),
                                                          UsuCodigo, EmpCodigo, TextBox6.Text, Textbox4.Text, 0, CStr(Val(TextBox35.Tag)), detAjustes)
            grabado = codigo > 0
            If grabado Then Textbox4.Tag = codigo
        Else
            grabado = SentExtrasMuros.Modificar(CLng(Val(Textbox4.Tag)), CLng(Val(TextBox7.Tag)), UsuCodigo, EmpCodigo, CLng(Val(txtNumSucursal.Tag)), Textbox4.Text,
                                                Fecha1.FechaCadena, detAjustes, CStr(Val(TextBox3.Tag)), 0, CStr(Val(TextBox2.Tag)), TextBox6.Text, CLng(Val(TextBox18.Tag)),
                                                CStr(Val(TextBox35.Tag)))
        End If
        If grabado Then
            Mensaje("Registro grabado correctamente", WinPopup1)
            HabilitarBotones()
            CargarDatos = True
        Else
            Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
        End If
    End Sub

    ''' <summary>Drops the sheet being typed or changed.</summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ExtraMuro") = MsgBoxResult.Yes Then
            Limpiar()
            HabilitarBotones()
        End If
    End Sub

End Class
End Namespace
