Imports Stock.Principal
Imports System.Math
Imports System.Drawing
Imports Stock.PrincipalWin
Imports Stock.MdBuscador

Imports Microsoft.Win32
Imports System.Windows.Forms.ToolBar
Imports System.Windows.Forms

Namespace Stock
Partial Public Class RangoCompraCuentaCosto
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
  
#Region "TipoRubro"
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Alfabeto As Object
        'LISTADO DE CARACTERES PERMITIDOS 
        Alfabeto = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        'EN caso de presionar una tecla valida se verifica en la cadena de las validas 
        If InStr(Alfabeto, Chr(KeyAscii)) = 0 Then 'SI NO ES UNA TECLA VALIDA -->
            ' Setting KeyAscii to 0 does not change e.KeyChar; only e.Handled further down stops
            ' the character from being typed.
            KeyAscii = 0
        Else
            ' Chr(13) is in the allowed list, so Enter always reaches this check and moves to
            ' TextBox7.
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then ' Busqueda con *
            Buscar_Tabla("TIPORUBRO", "DESTIPORUBRO", "CODTIPORUBRO", "NUMTIPORUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ' A key of zero means the search closed without a pick, so the previous category is
            ' cleared.
            If Campo_clave_tablas = 0 Then
                TextBox15.Tag = 0
                TextBox15.Text = ""
                Label34.Text = ""
            Else
                TextBox15.Tag = Campo_clave_tablas
                ' Text shows the NUMTIPORUBRO number and Tag keeps the CODTIPORUBRO key, the same
                ' number the Validated handler looks up.
                TextBox15.Text = funcion.Descripcion_Tabla("NUMTIPORUBRO", "TIPORUBRO", "CODTIPORUBRO", Campo_clave_tablas, EmpCodigo)
                Label34.Text = funcion.Descripcion_Tabla("DESTIPORUBRO", "TIPORUBRO", "CODTIPORUBRO", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
  
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        ' Only a non-empty entry is looked up; an empty one just clears the description.
        If TextBox15.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODTIPORUBRO", "TIPORUBRO", "NUMTIPORUBRO", TextBox15.Text, (EmpCodigo)) = False Then
                Label34.Text = ""
                Mensaje("Rubro no esta definido", Nothing)
                TextBox15.Text = ""
            Else
                ' RTRIM drops trailing spaces from the stored description before it is shown.
                Label34.Text = funcion.Descripcion_Tabla("RTRIM(DESTIPORUBRO)", "TIPORUBRO", "NUMTIPORUBRO", TextBox15.Text, EmpCodigo)
            End If
        Else
            Label34.Text = ""
        End If
    End Sub

#End Region

#Region "Deposito1"
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            ' Up and Down move between the fields in the same order that Enter follows in
            ' KeyPress.
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Alfabeto As Object
        'LISTADO DE CARACTERES PERMITIDOS 
        Alfabeto = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        'EN caso de presionar una tecla valida se verifica en la cadena de las validas 
        If InStr(Alfabeto, Chr(KeyAscii)) = 0 Then 'SI NO ES UNA TECLA VALIDA -->
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox17.Focus()
        End If
        If KeyAscii = 42 Then ' Busqueda con *
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", " TIPO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            ' When the search returns no pick, the previous deposit is kept rather than cleared,
            ' unlike the category box.
            If Campo_clave_tablas <> "0" Then
                TextBox16.Tag = Val(Campo_clave_tablas)
                TextBox16.Text = Campo_numero_tablas
                Label40.Text = Campo_descripcion_tablas
            End If
            ' Marking the key handled keeps the asterisk itself out of the box after the search.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox2.Text.Trim.Length <> 0 Then ' SI EL CAMPO 1 NO ES CERO ENTONCES PIDO UNA SUCURSAL SINO PIDO CUALQUIER DEPOSITO
            If TextBox16.Text.Trim.Length <> 0 Then ' SI ES NULO NO BUSCO NADA SI CONTIENE ALGO BUSCO EN LA TABLA SI LA INFORMACION ES VALIDA
                'BUSCA DEPOSITOS PERTENECIENTES A LA SUCURSAL Y CODEMPRESA 
                If funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox16.Text.Trim, (EmpCodigo)) = TextBox2.Tag Then 'Si valida es verdadero verifica que Nro de Suc. y Nro de Dep. pertenezcan a la misma Empresa
                    Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox16, Label40, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "" & EmpCodigo), Nothing)
                Else
                    Mensaje("El Depósito no pertenece a a la Sucursal ingresada", Nothing)
                    ' On a mismatch the typed text and Tag are left as they are, and focus returns
                    ' here so the user has to correct the entry.
                    TextBox16.Focus()
                End If
            Else 'SI ES NULO BUSCO EN LA TABLA PARA VER SI DEPOSITO 0 EXISTE
                Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox16, Label40, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "" & EmpCodigo), Nothing)
            End If
        Else 'BUSCA EN LA TABLA SI EL CAMPO ES NULO O NO ES VALIDO CUALQUIER DEPOSITO
            ' Passing "TIPO = 1 AND NUMSUCURSAL" as the column limits the check to TIPO = 1 rows,
            ' the same filter the asterisk search uses.
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "TIPO = 1 AND NUMSUCURSAL", TextBox16.Text, (EmpCodigo)) = False Then
                Mensaje("El Depósito no esta definido", Nothing)
                TextBox16.Tag = 0
                TextBox16.Text = ""
                Label40.Text = ""
            Else
                ' Tag holds the CODSUCURSAL key while Text keeps the typed NUMSUCURSAL, so later
                ' reads of the deposit key must use Tag.
                TextBox16.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox16.Text, EmpCodigo)
                Label40.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox16.Text, EmpCodigo)
            End If
        End If
    End Sub
#End Region

#Region "Deposito2"
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Alfabeto As Object
        'LISTADO DE CARACTERES PERMITIDOS 
        Alfabeto = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        'EN caso de presionar una tecla valida se verifica en la cadena de las validas 
        If InStr(Alfabeto, Chr(KeyAscii)) = 0 Then 'SI NO ES UNA TECLA VALIDA -->
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then ' Busqueda con *
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Depósito", " TIPO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0L, "100")
            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox1.Text.Trim.Length <> 0 Then ' SI EL CAMPO 1 NO ES CERO ENTONCES PIDO UNA SUCURSAL SINO PIDO CUALQUIER DEPOSITO
            If TextBox17.Text.Trim.Length <> 0 Then ' SI ES NULO NO BUSCO NADA SI CONTIENE ALGO BUSCO EN LA TABLA SI LA INFORMACION ES VALIDA
                'BUSCA DEPOSITOS PERTENECIENTES A LA SUCURSAL Y CODEMPRESA 
                If funcion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text.Trim, (EmpCodigo)) = TextBox1.Tag Then 'Si valida es verdadero verifica que Nro de Suc. y Nro de Dep. pertenezcan a la misma Empresa
                    Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox17, Label41, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "" & EmpCodigo), Nothing)
                Else
                    Mensaje("El Depósito no pertenece a a la Sucursal ingresada", Nothing)
                    TextBox17.Focus()
                End If
            Else 'SI ES NULO BUSCO EN LA TABLA PARA VER SI DEPOSITO 0 EXISTE
                Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox17, Label41, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", "" & EmpCodigo), Nothing)
            End If
        Else 'BUSCA EN LA TABLA SI EL CAMPO ES NULO O NO ES VALIDO CUALQUIER DEPOSITO
            If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "TIPO = 1 AND NUMSUCURSAL", TextBox17.Text, (EmpCodigo)) = False Then
                Mensaje("El Depósito no esta definido", Nothing)
                TextBox17.Tag = 0
                TextBox17.Text = ""
                Label41.Text = ""
            Else
                TextBox17.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
                Label41.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
            End If
        End If
    End Sub
#End Region


End Class
End Namespace
