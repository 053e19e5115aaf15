' Keyboard handling for a goods-delivery form: each KeyPress handler reads the typed character
' code, moves focus along a fixed chain of fields on Enter, and on '*' (code 42) opens a lookup
' dialog through MdBuscador. After a lookup, the handler reads the chosen key (and sometimes
' number and description) from MdBuscador.Campo_clave_tablas and its sibling fields, storing the
' key in the box's Tag and the visible number in Text or a label. The flags venta and transf
' decide whether TextBox4 searches sales or transfers, and the key left in TextBox4.Tag then
' limits the order search in TextBox38. Handlers signal a consumed or rejected key by setting k to
' 0, and their last step turns that into e.Handled so the character never reaches the box.
' DETALLESUM totals the quantities in detEntrega into TxtMoneda14.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports funcion.ClaseConsultas
Imports funcion.Funciones
Imports funcion.MostrarReporte
Imports Stock.BD

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA22
    Inherits Form

#Region "TextBox"

    ''' <summary>
    ''' Enter moves on to TextBox35, and '*' opens the sale or transfer search; if neither venta nor
    ''' transf is 1, no search runs, but the result check below still reads whatever key MdBuscador
    ''' holds.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        '-------Buscar especiales    
        Dim k As Short
        ' Comparing this code with Keys.Enter works because Keys.Enter has the value 13, the same
        ' as the carriage-return character code.
        k = Asc(e.KeyChar)

        If k = System.Windows.Forms.Keys.Enter Then
            TextBox35.Focus()
        End If
        '----Buscar
        If k = 42 Then
            Dim ds As New DataSet
            If venta = 1 Then
                ' Lists only sales with ESTADO 0, dated 2023 or later, whose voucher type equals
                ' Val(TextBox3.Tag); Val gives 0 for an empty or non-numeric Tag. The filter ends
                ' with an open 'V.CODEMPRESA = ' comparison, and the later argument pairs are a
                ' column expression followed by its caption.
                MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                               "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)",
                                               "V.CODVENTA",
                                               "V.NUMVENTA",
                                               "Buscar Venta",
                                               "V.ESTADO =0 AND V.CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND YEAR(FECHAVENTA)>=2023 AND V.CODEMPRESA = ",
                                               "", "",
                                               "TC.NUMTIPOCOMPRO",
                                               "Tipo Comprobante",
                                               "RTRIM(C.APELLIDO)",
                                               "Cliente",
                                               "ISNULL(C.RUC,'')",
                                               "RUC",
                                               "ISNULL(C.NUMCEDULA,'')",
                                               "Cédula")
            ElseIf transf = 1 Then
                ' SUCURSAL is joined twice, once as SO on the origin branch and once as SD on the
                ' destination branch, so the list can show both branch names; only transfers from
                ' 2018 on are listed.
                Buscar_Tabla2("TRANFERENCIA T INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = T.CODSUCURSAL  INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO  INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE",
                              "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103)",
                              "T.CODTRANSFERENCIA",
                              "RTRIM(T.NUMTRANSFERENCIA)",
                              "Buscar Transferencia",
                              "YEAR(T.FECHATRANSFERENCIA)>=2018 AND t.CODEMPRESA =",
                              "",
                              "",
                              "SO.DESSUCURSAL",
                              "Sucursal Salida",
                              "SD.DESSUCURSAL",
                              "Sucursal Destino",
                              "", "", "",
                              "", "")

            End If

            ' Here the key is compared as the string "0", which counts as no selection and leaves
            ' TextBox4 and TextBox5 unchanged.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                ' The key goes into Tag first because both reads below look the row up by that
                ' Tag. Date style 103 renders as dd/mm/yyyy, the same layout the TextBox5 mask
                ' builds.
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                If venta = 1 Then
                    TextBox4.Text = Descripcion_Tabla("RTRIM(NUMVENTA)", "VENTAS", "CODVENTA", CStr(TextBox4.Tag),
                                                      EmpCodigo, True)
                    TextBox5.Text = Descripcion_Tabla("CONVERT(VARCHAR(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", CStr(TextBox4.Tag), EmpCodigo, True)
                ElseIf transf = 1 Then

                    TextBox4.Text = Descripcion_Tabla("RTRIM(NUMTRANSFERENCIA)", "TRANFERENCIA", "CODTRANSFERENCIA", CStr(TextBox4.Tag), EmpCodigo, True)
                    TextBox5.Text = Descripcion_Tabla("CONVERT(VARCHAR(10), FECHATRANSFERENCIA, 103)", "TRANFERENCIA", "CODTRANSFERENCIA", CStr(TextBox4.Tag), EmpCodigo, True)
                End If

            End If
            ' Clearing k swallows the '*' so it is not typed into the box after the search.
            k = 0
        End If
        If k = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' As digits are typed, a slash is added once the text is 2 or 5 characters long. Typing
    ''' 01012024 therefore builds 01/, then 01/01/, and ends as 01/01/2024. Only Enter changes
    ''' focus, and no character is ever rejected.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)
        'verificar fecha
        If k >= 48 And k <= 57 Then
            If TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5 Then TextBox5.AppendText("/")
        End If
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox6.Focus()
        End If

        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        '----Que es lo que puede ingresar
        Dim k As Short
        k = Asc(e.KeyChar)

        ' InStr returns 0 when the character is absent from StringCadena, so any key outside that
        ' allowed set is dropped.
        If InStr(StringCadena, Chr(k)) = 0 Then

            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox35.Focus()
            End If

        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        Dim cadena
        '----Que es lo que puede ingresar
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " " & "*"
        If InStr(cadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then

                TxtMoneda13.Focus()
            End If

            'Buscar
            If k = 42 Then
                k = 0

                ' The lookup's returned key is matched against NUMSUCURSAL in both reads below;
                ' Text receives that number and Tag receives the CODSUCURSAL of the same row.
                MdBuscador.Buscar_Tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
                TextBox8.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)
                TextBox8.Tag = Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)
            End If

        End If
        If k = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' On Enter, an empty box jumps to the save button and a filled one goes on to the quantity
    ''' field TxtMoneda13. '*' runs buscar only while cmdGrabar is enabled, and the '*' is swallowed
    ''' either way.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then

            If TextBox9.Text = "" Then
                cmdGrabar.Focus()
            Else
                TxtMoneda13.Focus()
            End If

        End If
        If k = 0 Then e.Handled = True
        'Buscar
        If k = 42 Then
            If cmdGrabar.Enabled = True Then

                buscar()
                e.Handled = True
            End If
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox15.Focus()
        End If

        '----buscar
        If k = 42 Then

            Dim Ds As New DataSet
            ' Afterwards the existing bindings are cleared before a new one is added. WinForms
            ' throws if two bindings target the same Text property, so skipping Clear would fail
            ' on the second '*' search.
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")

            TextBox14.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            ' The binding reads column NUMCODIGO of the table named "Table" in the returned
            ' DataSet. Text is then trimmed, and Tag keeps the raw lookup key.
            TextBox14.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim()
            TextBox14.Tag = MdBuscador.Campo_clave_tablas

            e.Handled = True
        End If

        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox16.Focus()
        End If

        '----buscar
        If k = 42 Then

            Dim Ds As New DataSet
            ' Same bind-and-clear sequence as TextBox14, against LINEA, after which Enter moves on
            ' to TextBox16.
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")

            TextBox15.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim()
            TextBox15.Tag = MdBuscador.Campo_clave_tablas

            e.Handled = True
        End If

        If k = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The branch lookup returns key, number and description together. When the key is not 0 they
    ''' go to Tag, Text and Label31, and Enter moves on to TextBox2.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        Dim cadena
        '----Que es lo que puede ingresar

        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " " & "*"
        If InStr(cadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then TextBox2.Focus()

            'Buscar
            If k = 42 Then
                k = 0
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = MdBuscador.Campo_clave_tablas
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                    Label31.Text = MdBuscador.Campo_descripcion_tablas
                End If
            End If

        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox19.Focus()
        End If

        '----buscar
        If k = 42 Then

            Dim Ds As New DataSet
            ' Same sequence against RUBRO. The key is stored in Tag so later code can use the code
            ' rather than the displayed number.
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "", "", "", "", "", "", "", "", "", "", "", "", "")

            TextBox18.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim()
            TextBox18.Tag = MdBuscador.Campo_clave_tablas

            e.Handled = True
        End If

        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox18.Focus()
        End If

        '----buscar
        If k = 42 Then

            Dim Ds As New DataSet
            ' Same RUBRO lookup as TextBox18. Enter here leads to TextBox18, which then leads to
            ' TextBox19.
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "", "", "", "", "", "", "", "", "", "", "", "", "")

            TextBox16.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim()
            TextBox16.Tag = MdBuscador.Campo_clave_tablas

            e.Handled = True
        End If

        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '-------Buscar especiales    
        Dim k As Short
        k = Asc(e.KeyChar)

        '----Que es lo que puede ingresar    
        If InStr(StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox20.Focus()
            End If

        End If
        'Buscar
        If k = 42 Then

            Dim Ds As New DataSet
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox19.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            ' Unlike most other lookups, this one does not copy the voucher key into Tag. Only the
            ' bound number text remains.
            Ds = DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim()

            e.Handled = True
        End If


        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        '-------Buscar especiales    
        Dim k As Short
        k = Asc(e.KeyChar)

        '----Que es lo que puede ingresar    
        If InStr(StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox22.Focus()
            End If

        End If
        'Buscar
        If k = 42 Then

            Dim Ds As New DataSet
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox21.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim()

            e.Handled = True
        End If

        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox21.Focus()
        End If
        'Buscar
        If k = 42 Then

            Dim Ds As New DataSet
            ' Searches VENTAS by NUMVENTA and binds the sale number, keeping the sale key in Tag.
            ' Enter moves on to TextBox21.
            MdBuscador.Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox20.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox20.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim()
            TextBox20.Tag = MdBuscador.Campo_clave_tablas
            e.Handled = True
        End If


        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            Button2.Focus()
        End If
        'Buscar
        If k = 42 Then

            Dim Ds As New DataSet
            ' Same sale lookup as TextBox20. Enter sends focus to Button2.
            MdBuscador.Buscar_Tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox22.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox22.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim()
            TextBox22.Tag = MdBuscador.Campo_clave_tablas
            e.Handled = True
        End If


        If k = 0 Then e.Handled = True
    End Sub

#End Region

#Region "CheckBox"
    ''' <summary>
    ''' On Enter, an unchecked box sends the user to TextBox9 to enter a line, and a checked box
    ''' goes straight to the save button.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)

        'Enter
        If k = System.Windows.Forms.Keys.Enter Then
            If CheckBox1.Checked = False Then
                TextBox9.Focus()
            Else

                cmdGrabar.Focus()
            End If
        End If
        If k = 0 Then e.Handled = True
    End Sub

#End Region

#Region "TextMoneda"


    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress

    End Sub


    ''' <summary>
    ''' Enter with a value writes the marker "linea" into txtFocus and moves focus there. With an
    ''' empty value, a message is shown, the item fields TextBox9 and TextBox10 are reset, and focus
    ''' returns to TextBox9. In both cases the Enter is swallowed.
    ''' </summary>
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            If TxtMoneda13.Text.Trim <> "" Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
            Else
                Mensaje("Debe cargar datos para el datalle")
                TextBox9.Tag = 0
                TextBox9.Text = ""
                TextBox10.Text = ""
                TextBox9.Focus()

            End If

            k = 0

        End If

        If k = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Adds up CantidadAEntregar over every row of detEntrega, so an empty table yields 0.
    ''' Math.Round on a Decimal rounds half to even: 1.1 + 1.025 = 2.125 becomes 2.12, not 2.13.
    ''' </summary>
    Private Sub DETALLESUM()
        '--------Suma de Detalle
        Dim sw As Decimal = 0
        For i = 0 To detEntrega.Rows.Count - 1
            sw = sw + detEntrega.Rows(i).Item("CantidadAEntregar")

        Next
        TxtMoneda14.Text = Math.Round(sw, 2)
        ' The rounded text is then passed to TxtMoneda14.TextoSQL, one step after it was assigned
        ' to Text.
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)


    End Sub
    ''' <summary>
    ''' Accepts only digits, backspace, carriage return and space. Enter moves on to TextBox30.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)
        Dim cadena2 As String

        '----Que es lo que puede ingresar
        cadena2 = "0123456789" & vbBack & vbCr & " "

        If InStr(cadena2, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox30.Focus()
            End If
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)
        'verificar fecha
        '-------El dia de la fecha
        If k >= 48 And k <= 57 Then
            ' Same two-slash date mask as TextBox5. For example, 15032024 becomes 15/03/2024.
            If TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5 Then TextBox30.AppendText("/")
        End If
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox31.Focus()

        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        k = Asc(e.KeyChar)

        '-------El dia de la fecha
        If k >= 48 And k <= 57 Then
            ' Same date mask again. Enter moves on to the vehicle field TextBox32.
            If TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5 Then TextBox31.AppendText("/")
        End If

        If k = System.Windows.Forms.Keys.Enter Then
            TextBox32.Focus()
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        '----Que es lo que puede ingresar
        If InStr(StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            '-------Enter 
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox33.Focus()
            End If

        End If


        '-------Buscar
        If k = 42 Then
            k = 0
            ' The vehicle lookup fills Tag with the key and Text with the vehicle number, but only
            ' when a non-zero key comes back.
            MdBuscador.Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox32.Tag = MdBuscador.Campo_clave_tablas
                TextBox32.Text = MdBuscador.Campo_numero_tablas
            End If
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        '----Que es lo que puede ingresar
        If InStr(StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            '-------Enter 
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox37.Focus()
            End If
        End If
        'Buscar
        If k = 42 Then
            k = 0
            ' Same pattern for the driver. Enter moves on to TextBox37.
            MdBuscador.Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox33.Tag = MdBuscador.Campo_clave_tablas
                TextBox33.Text = MdBuscador.Campo_numero_tablas
            End If
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        '----Que es lo que puede ingresar
        If InStr(StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            '-------Enter 
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox32.Focus()
            End If
        End If
        'Buscar
        If k = 42 Then
            k = 0
            ' Only voucher types marked REMISION = 1 are offered. The filter's trailing
            ' 'CODEMPRESA = ' follows the same open-comparison form as the other lookups.
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", " REMISION = 1  AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox35.Tag = MdBuscador.Campo_clave_tablas
                TextBox35.Text = MdBuscador.Campo_numero_tablas
            End If
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress

        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        Dim cadena
        '----Que es lo que puede ingresar
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " " & "*"
        If InStr(cadena, Chr(k)) = 0 Then
            k = 0
        Else
            '-------Enter 
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox40.Focus()
            End If
            'Buscar
            If k = 42 Then
                k = 0

                ' Buscar_Tabla2 is called with four arguments here. All three reads below then
                ' match the returned key against NUMSUCURSAL to fill Tag, Text and Label59.
                Buscar_Tabla2("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")

                TextBox37.Tag = Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)
                TextBox37.Text = Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)
                Label59.Text = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo, True)

            End If

        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)
        '----Que es lo que puede ingresar
        If InStr(StringNumero, Chr(k)) = 0 Then
            k = 0
        Else
            '-------Enter 
            If k = System.Windows.Forms.Keys.Enter Then


                ' A filled order number skips ahead to TextBox9, and an empty one goes to
                ' TextBox39. Setting k to 0 afterwards keeps the carriage return out of the box.
                If Not TextBox38.Text.Trim = "" Then
                    TextBox9.Focus()

                Else
                    TextBox39.Focus()
                End If

                k = 0
            End If


            'Buscar
            If k = 42 Then
                ' The search opens only when TextBox4 already holds a selected document key above
                ' 0. The listed orders are then filtered by OT.CODVENTA equal to that key.
                If TextBox4.Tag > 0 Then
                    MdBuscador.Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA OT inner join TIPOCOMPROBANTE TC on OT.CODCOMPROBANTE = TC.CODCOMPROBANTE ",
                                                   "convert(varchar(10), OT.FECHA, 103)",
                                                   "OT.CODORDENTRANSFER",
                                                   "OT.NUMORDEN",
                                                   "Buscar Orden de Transferencia",
                                                   "OT.CODVENTA = " & Val(TextBox4.Tag) & " and OT.CODEMPRESA = ",
                                                   "", "", "TC.NUMTIPOCOMPRO",
                                                   "Tipo Comprobante",
                                                   "", "", "",
                                                   "", "", "")
                    ' Number, key and description from the selected order go to Text, Tag and
                    ' Label61. A zero key leaves all three unchanged.
                    If MdBuscador.Campo_clave_tablas <> 0 Then
                        TextBox38.Text = MdBuscador.Campo_numero_tablas
                        TextBox38.Tag = MdBuscador.Campo_clave_tablas
                        Label61.Text = MdBuscador.Campo_descripcion_tablas
                    End If
                End If

                k = 0

            End If


        End If
        If k = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter hands focus to the quantity field TxtMoneda13, and no character is filtered.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        '-------Buscar especiales
        Dim k As Short
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
            TxtMoneda13.Focus()
        End If
        If k = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress


    End Sub
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short
        ' The Enter branch is empty, so this handler only blocks the NUL character.
        k = Asc(e.KeyChar)

        '--------Enter
        If k = System.Windows.Forms.Keys.Enter Then
        End If

        If k = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' KeyDown sees arrow keys, which never reach KeyPress. Up returns to TextBox4; Down goes to
    ''' the save button when checked and otherwise keeps focus on CheckBox1.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                If CheckBox1.Checked = True Then
                    cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If
        End Select
    End Sub
#End Region

End Class
End Namespace
