Imports MetroFramework
Imports BD
Imports Funcion

Namespace Stock
Partial Public Class ExtraMuro
    Inherits Form

    Private Sub TxtMoneda7_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        If IsDate(Fecha2.Text) = True Then
            TextBox15.Text = ""
            Dim edad As Long = DateDiff(DateInterval.Year, Fecha2.FechaDate, Date.Today())
            If Fecha2.FechaDate.AddYears(CInt(edad)) > Date.Today Then edad -= 1
            TextBox15.Text = edad
        Else
            Mensaje("Fecha no válida, Ingrese una Fecha válida", WinPopup1)
            TextBox15.Text = ""
            Fecha2.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Validated(sender As Object, e As EventArgs) Handles TextBox10.Validated
        If TextBox10.Text = "" Then Exit Sub
        Dim int As Integer
        Dim s As String
        Dim g As String
        Dim t As String
        If Val(TextBox10.Text.Trim.Length) <> 0 Then
            For int = 0 To detAjustes.Rows.Count - 1
                If ((EstadoDetalle = 2) = True) And (int <> Linea) Then
                    If detAjustes.Rows(int).Item("NumCedula") = TextBox10.Text Then
                        Mensaje("Ya existe este Número de Documento  en el detalle...!", WinPopup1)
                        TextBox10.Focus()
                        Exit Sub
                    Else
                        TextBox9.Focus()
                    End If
                ElseIf ((EstadoDetalle = 0) = True) And (eliminarlinea <> 1) Then
                    If detAjustes.Rows(int).Item("NumCedula") = TextBox10.Text Then
                        Mensaje("Ya existe este Número de Documento  en el detalle...!", WinPopup1)
                        TextBox10.Focus()
                        Exit Sub
                    Else
                        TextBox9.Focus()
                    End If
                End If
            Next
        End If
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            Dim TP As Long = 0
            If Val(funcion.ExecuteScalar("SELECT CODEXTRAMURO FROM EXTRAMURODETALLE WHERE NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'")) > 0 Then
                TextBox10.Tag = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                TP = funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox10.Tag & "' --", EmpCodigo)
                If TP = 1 Then
                    Mensaje("El Cliente está inactivo...Verifique!!!", Nothing)
                    TextBox10.Focus()
                End If

                TextBox12.Text = funcion.ExecuteScalar("SELECT NUMEXTRAMURO FROM EXTRAMURO E INNER JOIN EXTRAMURODETALLE ED ON E.CODEXTRAMURO=ED.CODEXTRAMURO WHERE  NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                Dim hg As Object = funcion.ExecuteScalar("SELECT count(NUMCEDULA) FROM EXTRAMURODETALLE WHERE NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                TextBox9.Text = funcion.ExecuteScalar("SELECT isnull(rtrim(descripcioncliente),'') AS PACIENTE FROM EXTRAMURODETALLE WHERE NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                If hg <> 0 Then
                    TextBox33.Text = "R"
                    TextBox32.Text = ""
                    TextBox44.Text = ""
                Else
                    TextBox33.Text = ""
                    TextBox32.Text = "S"
                    TextBox44.Text = ""
                End If
                s = funcion.ExecuteScalar("SELECT isnull(CODSEXO,0)  FROM EXTRAMURODETALLE WHERE NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                If s = "0" Then
                    TextBox5.Text = ""
                ElseIf s = "1" Then
                    TextBox5.Tag = 1
                    TextBox5.Text = "M"
                ElseIf s = "2" Then
                    TextBox5.Tag = 2
                    TextBox5.Text = "F"
                End If
                Dim FICHA As Object = funcion.ExecuteScalar("" &
" SELECT isnull(LTRIM(RTRIM(MAX(NUMFICHA))),0)  FROM clientesfichas C LEFT OUTER JOIN CLIENTES CC ON C.CODCLIENTE=CC.CODCLIENTE " &
" WHERE NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "' and c.CODSUCURSAL= " & SucCodigo & " ")
                If FICHA = Nothing OrElse FICHA = "0" Then
                    Dim fi As String
                    fi = funcion.ExecuteScalar("" &
" SELECT FICHANUMERO FROM " & " EXTRAMURODETALLE with(nolock)" &
" WHERE  NUMCEDULA='" & TextBox10.Text.Trim.Replace("'", "''") & "' /*and CODSUCURSAL=" & SucCodigo & "*/")
                    If fi <> "" Then
                        TextBox28.Text = fi
                    ElseIf fi = "" Then
                        TextBox28.Text = funcion.ExecuteScalar("" &
 " SELECT LTRIM(RTRIM(NUMFICHA)) FROM " & " CLIENTES with(nolock)" &
 " WHERE  NUMCEDULA='" & TextBox10.Text.Trim.Replace("'", "''") & "' /*and CODSUCURSAL=" & SucCodigo & "*/")

                    End If
                Else
                    TextBox28.Text = FICHA
                End If

                g = Descripcion_Tabla2("ISNULL(NUMTELEFONO,'0')", "EXTRAMURODETALLE", "NUMCEDULA", TextBox10.Text.Replace("'", "''"))
                If g = "0" Then
                    TextBox8.Text = ""
                Else
                    TextBox8.Text = g
                End If

                t = Descripcion_Tabla2("RTRIM(CONVERT(VARCHAR(10),FECHANACIMIENTO,103))", "EXTRAMURODETALLE", "NUMCEDULA", TextBox10.Text.Replace("'", "''"))
                If t = "0" Then
                    Fecha2.Text = ""
                Else
                    Fecha2.Text = t
                End If

                Dim ciudad As Object
                Dim numciudad As Object
                Dim desciudad As Object
                Dim coddpto As Object
                Dim desdpto As Object
                Dim despais As Object
                ciudad = funcion.ExecuteScalar("select isnull((select ISNULL(max(CODCIUDAD),0) from CLIENTES where ESTADOCLIENTE=0 AND NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'),0) ")
                numciudad = funcion.ExecuteScalar("select rtrim(MAX(numciudad)) from ciudad where codciudad =" & ciudad & " ")
                desciudad = funcion.ExecuteScalar("select rtrim(MAX(desciudad)) from ciudad where codciudad =" & ciudad & " ")
                coddpto = funcion.ExecuteScalar("select isnull((select isnull(MAX(codDEPARTAMENTO),0) from ciudad where codciudad = " & ciudad & "),0) ")
                desdpto = funcion.ExecuteScalar("select rtrim(MAX(desDEPARTAMENTO)) from DEPARTAMENTO where CODDEPARTAMENTO = " & coddpto & " ")
                despais = funcion.ExecuteScalar("SELECT rtrim(MAX(desPAIS))  FROM CIUDAD C  LEFT OUTER JOIN DEPARTAMENTO D ON c.CODDEPARTAMENTO=D.CODDEPARTAMENTO  LEFT OUTER JOIN PAIS P ON D.CODPAIS=P.CODPAIS WHERE d.CODDEPARTAMENTO= " & coddpto & " and c.codciudad=" & ciudad & "")


                If ciudad > 0 And coddpto > 0 Then
                    TextBox39.Tag = ciudad
                    TextBox39.Text = numciudad.Trim
                    Label67.Text = "CIUDAD-" & desciudad.Trim & " - DEPARTEMENTO - " & desdpto.Trim & "- PAIS-" & despais.Trim
                End If

                TextBox31.Text = funcion.ExecuteScalar("SELECT  case ISNULL(LTRIM(RTRIM(max(DIABETES))),'') when 'NULL'  then ''ELSE  ISNULL(LTRIM(RTRIM(max(DIABETES))),'')END DIABETES FROM EXTRAMURODETALLE WHERE NUMCEDULA='" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                TextBox34.Text = funcion.ExecuteScalar("SELECT  case ISNULL(LTRIM(RTRIM(max(HIPERTENSION))),'') when 'NULL' then ''ELSE  ISNULL(LTRIM(RTRIM(max(HIPERTENSION))),'')END HIPERTENSION FROM EXTRAMURODETALLE WHERE NUMCEDULA='" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                TextBox30.Tag = funcion.ExecuteScalar("SELECT isnull(max(CODDISCAPACIDAD),0) FROM EXTRAMURODETALLE WHERE NUMCEDULA='" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                TextBox30.Text = funcion.ExecuteScalar("SELECT isnull(max(NUMDISCAPACIDAD),'') FROM DISCAPACIDAD WHERE CODDISCAPACIDAD=" & TextBox30.Tag & " ")
                Label51.Text = funcion.ExecuteScalar("SELECT max(DESDISCAPACIDAD) FROM DISCAPACIDAD WHERE CODDISCAPACIDAD=" & TextBox30.Tag & " ")


                Dim ss As String = "El Numero de Documento: " & TextBox10.Text & " ya se ha ingresado en la Planilla de Extramuro Nº: " & TextBox12.Text
                If (ss) Is Nothing Then
                    ss = ""
                End If
                Mensaje(ss, WinPopup1)
                Fecha2.Focus()
            Else
                Dim verrr As String
                verrr = funcion.ExecuteScalar("SELECT numcedula FROM EXTRAMURO E INNER JOIN EXTRAMURODETALLE ED ON E.CODEXTRAMURO=ED.CODEXTRAMURO WHERE  NUMCEDULA = '" & TextBox10.Text.Trim.Replace("'", "''") & "'")
                If verrr = "" Then
                    TextBox10.Tag = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                    TP = funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox10.Tag & "' --", EmpCodigo)
                    If TP = 1 Then
                        Mensaje("El Cliente está inactivo...Verifique!!!", Nothing)
                        TextBox10.Focus()
                    Else

                        Dim ha As String
                        If TextBox10.Tag > 0 Then ha = funcion.ExecuteScalar("select count(*) from ventas where CODCLIENTE = " & TextBox10.Tag & " ")
                        If (Val(TextBox10.Text.Trim.Length) <> 0) And (ha = 0) Then ha = funcion.ExecuteScalar("select count(*) from extramurodetalle where numcedula = '" & TextBox10.Tag & "' ")
                        If (TextBox10.Tag > 0) And (ha > 1) Then
                            TextBox33.Text = "R"
                            TextBox32.Text = ""
                        ElseIf (TextBox10.Tag = 0) And (ha > 1) Then
                            TextBox33.Text = "R"
                            TextBox32.Text = ""
                        Else
                            TextBox32.Text = "S"
                            TextBox33.Text = ""
                        End If
                        TextBox9.Text = Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", " ESTADOCLIENTE=0 AND NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                        If TextBox9.Text = "0" Then
                            TextBox9.Text = ""
                        Else
                            TextBox9.Text = TextBox9.Text
                        End If

                        Dim FICHA As Object = funcion.ExecuteScalar("SELECT isnull(cf.NUMFICHA,0)  FROM clientesfichas cf left outer join clientes c on cf.CODCLIENTE=c.CODCLIENTE WHERE c.NUMCEDULA ='" & TextBox10.Text.Trim.Replace("'", "''") & "' and cf.CODSUCURSAL= " & SucCodigo & " ")
                        If FICHA = Nothing Then
                            TextBox28.Text = funcion.ExecuteScalar("" &
" SELECT MAX(NUMFICHA) FROM " & " CLIENTES with(nolock)" &
" WHERE ESTADOCLIENTE=0 AND  NUMCEDULA='" & TextBox10.Text.Trim.Replace("'", "''") & "' /*and CODSUCURSAL=" & SucCodigo & "*/")
                        Else
                            TextBox28.Text = FICHA
                        End If

                        g = Descripcion_Tabla("ISNULL(TELEFONO,'0')", "CLIENTES", "NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                        If g = "" Or g = "0" Then
                            Dim numero As String
                            numero = Descripcion_Tabla("ISNULL(CELULAR,'0')", "CLIENTES", "NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                            TextBox8.Text = numero
                        Else
                            TextBox8.Text = g
                        End If

                        s = Descripcion_Tabla("ISNULL(SEXO,'')", "CLIENTES", "NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                        If s = "0" Or s = "" Then
                            TextBox5.Text = ""
                        ElseIf s = "MASCULINO" Then
                            TextBox5.Tag = 1
                            TextBox5.Text = "M"
                        Else
                            TextBox5.Tag = 2
                            TextBox5.Text = "F"
                        End If

                        Dim ciudad As Object
                        Dim numciudad As Object
                        Dim desciudad As Object
                        Dim coddpto As Object
                        Dim desdpto As Object
                        Dim despais As Object


                        ciudad = funcion.ExecuteScalar("select isnull ((select ISNULL(max(CODCIUDAD),0) from CLIENTES where ESTADOCLIENTE=0 AND  NUMCEDULA ='" & TextBox10.Text.Trim.Replace("'", "''") & "' ),0) ")
                        numciudad = funcion.ExecuteScalar("select rtrim(MAX(numciudad)) from ciudad where codciudad =" & ciudad & " ")
                        desciudad = funcion.ExecuteScalar("select rtrim(desciudad) from ciudad where codciudad =" & ciudad & " ")
                        coddpto = funcion.ExecuteScalar("select isnull((select isnull(MAX(codDEPARTAMENTO),0) from ciudad where codciudad = " & ciudad & " ),0)")
                        desdpto = funcion.ExecuteScalar("select rtrim(MAX(desDEPARTAMENTO)) from DEPARTAMENTO where CODDEPARTAMENTO = " & coddpto & " ")
                        despais = funcion.ExecuteScalar("SELECT rtrim(MAX(desPAIS))  FROM CIUDAD C  LEFT OUTER JOIN DEPARTAMENTO D ON c.CODDEPARTAMENTO=D.CODDEPARTAMENTO  LEFT OUTER JOIN PAIS P ON D.CODPAIS=P.CODPAIS WHERE d.CODDEPARTAMENTO= " & coddpto & " and c.codciudad=" & ciudad & "")

                        If ciudad > 0 And coddpto > 0 Then
                            TextBox39.Tag = ciudad
                            TextBox39.Text = numciudad.Trim
                            Label67.Text = "CIUDAD-" & desciudad.Trim & " - DEPARTEMENTO - " & desdpto.Trim & "- PAIS-" & despais.Trim

                        End If
                        t = Descripcion_Tabla("RTRIM(CONVERT(VARCHAR(10),FECHANACIMIENTO,103))", "CLIENTES", "NUMCEDULA", TextBox10.Text.Replace("'", "''"), EmpCodigo)
                        If t = "0" Then
                            Fecha2.Text = ""
                        Else
                            Fecha2.Text = t
                        End If

                    End If
                End If

            End If
        End If
    End Sub

    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox33.Focus()
                Exit Sub
            Case Keys.Down
                TextBox37.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        If Asc(e.KeyChar) = 13 Then
            cmdIdentificacion.Focus()
            TextBox37.Focus()
        End If

        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Programas", "/*ISNULL(MARCA, 0) =1 AND */ CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_Validated(sender As Object, e As EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim = "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), Nothing)
            Mensaje("Ingrese el Código del Programa", WinPopup1)
            TextBox16.Focus()
            Exit Sub
        Else
            TextBox16.Tag = Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox16.Text.Replace("'", "''"), EmpCodigo)
            Label15.Text = Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox16.Text.Replace("'", "''"), EmpCodigo)
        End If
    End Sub

    Private Sub Fecha3_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            agregarDetalle()
            limpiarDetalle()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
