Namespace Fecha

    ''' <summary>
    ''' Date box for day-first dates, dd/MM/yyyy. Separators are added as the digits are typed;
    ''' leaving the box rewrites a readable date in full, e.g. "1/2/24" becomes "01/02/2024".
    ''' A text with no digits counts as no date.
    ''' </summary>
    Public Class Fecha
        Inherits TextBox

        ''' <summary>FechaDate when the box holds no readable date.</summary>
        Private Shared ReadOnly SinFecha As New Date(1900, 1, 1)

        Private _separador As String = "/"

        ''' <summary>Date separator; AsignarEventos sets it from FORMATOFECHA.</summary>
        Public Property Separador As String
            Get
                Return _separador
            End Get
            Set(ByVal value As String)
                _separador = If(String.IsNullOrEmpty(value), "/", value)
            End Set
        End Property

        ''' <summary>The date shown, or 1 January 1900 when there is none. Setting that date clears the box.</summary>
        Public Property FechaDate As Date
            Get
                Dim valor As Date
                If Leer(valor) Then Return valor
                Return SinFecha
            End Get
            Set(ByVal value As Date)
                Text = If(value = SinFecha, "", Escribir(value))
            End Set
        End Property

        ''' <summary>The date as dd/MM/yyyy, or "" when the box holds no readable date.</summary>
        Public ReadOnly Property FechaCadena As String
            Get
                Dim valor As Date
                If Leer(valor) Then Return Escribir(valor)
                Return ""
            End Get
        End Property

        ''' <summary>FechaCadena with the current time of day, or "" with no date.</summary>
        Public ReadOnly Property FechaTimeCadena As String
            Get
                Dim cadena As String = FechaCadena
                If cadena = "" Then Return ""
                Return cadena & " " & Now.ToString("HH:mm:ss", CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>
        ''' "0" (nothing to show) while the box is empty or holds a real date, else the message
        ''' that Principal.Mensaje shows.
        ''' </summary>
        Public ReadOnly Property Mensaje As String
            Get
                Dim valor As Date
                If Vacia() OrElse Leer(valor) Then Return "0"
                Return "La fecha esta mal escrita"
            End Get
        End Property

        Private Function Vacia() As Boolean
            Return Not Text.Any(Function(c) Char.IsDigit(c))
        End Function

        Private Function Escribir(ByVal valor As Date) As String
            Return valor.Day.ToString("00") & Separador & valor.Month.ToString("00") & Separador & valor.Year.ToString("0000")
        End Function

        ''' <summary>
        ''' Reads day, month and year in that order, with any of "/", "-", "." or the Separador
        ''' between them; a time after a space is ignored and a two-digit year is completed by
        ''' the calendar. Text that does not read day first, such as "2015-11-16", is read by the
        ''' current culture.
        ''' </summary>
        Private Function Leer(ByRef valor As Date) As Boolean
            Dim texto As String = Text.Trim
            If texto.Contains(" ") Then texto = texto.Substring(0, texto.IndexOf(" "))
            Dim partes() As String = texto.Split(New String() {"/", "-", ".", Separador}, StringSplitOptions.None)
            Dim dia, mes, anio As Integer
            If partes.Length = 3 AndAlso partes.All(Function(p) p.Length > 0 AndAlso p.Length <= 4 AndAlso p.All(Function(c) Char.IsDigit(c))) Then
                ' A three-digit year is one still being typed.
                If partes(2).Length = 3 Then Return False
                dia = CInt(partes(0)) : mes = CInt(partes(1)) : anio = CInt(partes(2))
                If partes(2).Length <= 2 Then anio = CultureInfo.CurrentCulture.Calendar.ToFourDigitYear(anio)
                If anio >= 1 AndAlso mes >= 1 AndAlso mes <= 12 AndAlso dia >= 1 AndAlso dia <= Date.DaysInMonth(anio, mes) Then
                    valor = New Date(anio, mes, dia)
                    Return True
                End If
            End If
            If Date.TryParse(texto, CultureInfo.CurrentCulture, DateTimeStyles.None, valor) Then
                valor = valor.Date
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Digits and separators only. Typing a digit after the day or the month adds the
        ''' separator first. Enter, Backspace and the keys the form handles itself, such as "*",
        ''' still reach the form's handlers.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Char.IsDigit(e.KeyChar) Then
                If SelectionLength = 0 AndAlso SelectionStart = TextLength AndAlso (TextLength = 2 OrElse TextLength = 5) Then AppendText(Separador)
            ElseIf Not Char.IsControl(e.KeyChar) Then
                Dim esSeparador As Boolean = e.KeyChar = "/"c OrElse e.KeyChar = "-"c OrElse e.KeyChar = "."c OrElse Separador.Contains(e.KeyChar)
                If Not esSeparador OrElse TextLength = 0 OrElse Not Char.IsDigit(Text(TextLength - 1)) Then e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>A readable date is written out in full before the form's Validated handlers run.</summary>
        Protected Overrides Sub OnValidated(ByVal e As EventArgs)
            Dim valor As Date
            If Vacia() Then
                If Text <> "" Then Text = ""
            ElseIf Leer(valor) Then
                Text = Escribir(valor)
            End If
            MyBase.OnValidated(e)
        End Sub

    End Class

End Namespace
