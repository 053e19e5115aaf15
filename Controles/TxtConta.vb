Namespace TxtConta

    ''' <summary>
    ''' Account code box. Mask (FORMATOCUENTA) lays the code out: each "#" holds a digit and any
    ''' other character ends a level and shows as ".". With "#&amp;##&amp;##&amp;##&amp;###" the code
    ''' 1011001001 shows as 1.01.10.01.001 and 101 as 1.01, level 2. Cuenta is the code's digits,
    ''' "" when there are none.
    ''' </summary>
    Public Class TxtConta
        Inherits TextBox

        Private Const Separador As Char = "."c
        Private _mask As String = ""
        Private _reset As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property Mask As String
            Get
                Return _mask
            End Get
            Set(ByVal value As String)
                _mask = If(value, "")
                If Text <> "" Then SetText(Text)
            End Set
        End Property

        Public Overridable Property Cuenta As String
            Get
                Return Digitos(Text)
            End Get
            Set(ByVal value As String)
                SetText(value)
            End Set
        End Property

        ''' <summary>How many levels of the mask the code reaches; kept up to date as the text changes.</summary>
        Public Property NivelCuenta As Long

        ''' <summary>Setting it to True clears the box.</summary>
        Public Property Reset As Boolean
            Get
                Return _reset
            End Get
            Set(ByVal value As Boolean)
                _reset = value
                If value Then Text = ""
            End Set
        End Property

        ''' <summary>Shows an account code, given as digits or already laid out, under the mask.</summary>
        Public Sub SetText(ByVal codigo As String)
            Dim numeros As String = Digitos(codigo)
            Dim texto As New System.Text.StringBuilder
            Dim i As Integer = 0
            For Each c As Char In _mask
                If i = numeros.Length Then Exit For
                If c = "#"c Then
                    texto.Append(numeros(i))
                    i += 1
                Else
                    texto.Append(Separador)
                End If
            Next
            Text = texto.Append(numeros.Substring(i)).ToString
        End Sub

        Private Shared Function Digitos(ByVal texto As String) As String
            Return New String(If(texto, "").Where(Function(c) Char.IsDigit(c)).ToArray)
        End Function

        ''' <summary>The level is counted from the mask segments that the digits reach.</summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Dim numeros As Integer = Digitos(Text).Length
            Dim nivel As Long = If(numeros > 0, 1, 0)
            Dim posicion As Integer = 0
            For Each c As Char In _mask
                If c = "#"c Then
                    posicion += 1
                ElseIf posicion < numeros Then
                    nivel += 1
                End If
            Next
            NivelCuenta = nivel
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>
        ''' Digits only, no more than the mask holds; the level separator is added as the digits
        ''' are typed. Enter, Backspace and keys such as "*" still reach the form's handlers.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Char.IsDigit(e.KeyChar) Then
                Dim lugares As Integer = _mask.Count(Function(c) c = "#"c)
                If _mask <> "" AndAlso SelectionLength = 0 AndAlso Digitos(Text).Length >= lugares Then
                    e.Handled = True
                ElseIf SelectionLength = 0 AndAlso SelectionStart = TextLength AndAlso TextLength < _mask.Length AndAlso _mask(TextLength) <> "#"c Then
                    AppendText(Separador)
                End If
            ElseIf Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>The code is laid out again before the form's Validated handlers read it.</summary>
        Protected Overrides Sub OnValidated(ByVal e As EventArgs)
            If Text <> "" Then SetText(Text)
            MyBase.OnValidated(e)
        End Sub

    End Class

End Namespace

Namespace TextConta

    ''' <summary>The same account box as TxtConta.TxtConta, whose forms read Cuenta "0" for no code.</summary>
    Public Class TxtConta
        Inherits Global.TxtConta.TxtConta

        Public Overrides Property Cuenta As String
            Get
                Dim digitos As String = MyBase.Cuenta
                Return If(digitos = "", "0", digitos)
            End Get
            Set(ByVal value As String)
                MyBase.Cuenta = value
            End Set
        End Property

    End Class

End Namespace
