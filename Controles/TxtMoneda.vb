Namespace TxtMoneda

    ''' <summary>
    ''' Amount box. Text shows the value in the current culture with thousands separators and
    ''' TxtMonedaDecimales decimals, e.g. 1234.5 at 2 decimals shows "1.234,50" under es-PY.
    ''' TxtMonedaBase holds the same value ready for SQL: invariant decimal point and no
    ''' thousands separators, e.g. "1234.50". An empty or unreadable entry leaves Text blank and
    ''' TxtMonedaBase "0".
    ''' </summary>
    Public Class TxtMoneda
        Inherits TextBox

        Public Sub New(ByVal Container As IContainer)
            MyClass.New()
            Container.Add(Me)
        End Sub

        Public Sub New()
            MyBase.New()
            AddHandler DataBindings.CollectionChanged, AddressOf Enlazado
        End Sub

        Private Sub Enlazado(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            If e.Action = CollectionChangeAction.Add Then AddHandler CType(e.Element, Binding).Parse, AddressOf Leer
        End Sub

        ''' <summary>
        ''' A bound Text goes back to its column as the current culture reads it, thousands grouped
        ''' ("1.000" is 1000 under es-PY), as Windows' binding does; Mono's converter refuses the
        ''' separator, and the box could not be left.
        ''' </summary>
        Private Shared Sub Leer(ByVal sender As Object, ByVal e As ConvertEventArgs)
            Dim numero As Decimal
            If TypeOf e.Value Is String AndAlso e.DesiredType IsNot GetType(String) AndAlso Decimal.TryParse(CStr(e.Value), NumberStyles.Number, CultureInfo.CurrentCulture, numero) Then
                e.Value = Convert.ChangeType(numero, e.DesiredType, CultureInfo.CurrentCulture)
            End If
        End Sub

        Private _decimales As Object

        ''' <summary>
        ''' Decimals shown. The forms set a number (also as text), Nothing or "": a number is kept
        ''' as an Integer, so that Math.Round takes it; with none the value keeps the decimals it
        ''' has and is not rounded.
        ''' </summary>
        Public Property TxtMonedaDecimales As Object
            Get
                Return _decimales
            End Get
            Set(ByVal value As Object)
                Dim decimales As Integer
                If value IsNot Nothing AndAlso Integer.TryParse(value.ToString, decimales) AndAlso decimales >= 0 Then
                    _decimales = Math.Min(decimales, 28)
                Else
                    _decimales = value
                End If
            End Set
        End Property

        Private _contextoPropio As BindingContext

        ''' <summary>
        ''' The screens copy a value into a box by binding its Text and clearing the binding at once,
        ''' also into hidden boxes that no container holds (Ventas' TxtMoneda24). A binding copies
        ''' through the box's BindingContext, its container's, and a box with none copies nothing: such
        ''' a box has one of its own until a container holds it.
        ''' </summary>
        Public Overrides Property BindingContext As BindingContext
            Get
                If Parent IsNot Nothing OrElse MyBase.BindingContext IsNot Nothing Then Return MyBase.BindingContext
                If _contextoPropio Is Nothing Then _contextoPropio = New BindingContext
                Return _contextoPropio
            End Get
            Set(ByVal value As BindingContext)
                MyBase.BindingContext = value
            End Set
        End Property

        ''' <summary>The value behind Text, as SQL takes it.</summary>
        Public Property TxtMonedaBase As String = "0"

        Public ReadOnly Property ValorDecimal As Decimal
            Get
                Dim valor As Decimal
                Decimal.TryParse(TxtMonedaBase, NumberStyles.Number, CultureInfo.InvariantCulture, valor)
                Return valor
            End Get
        End Property

        ''' <summary>
        ''' Takes a value written in the current culture (a number passed in is written that way
        ''' by the call), or as SQL writes it (STR's "          10.00", whose point groups no
        ''' thousands), and fills Text and TxtMonedaBase from it, rounded to TxtMonedaDecimales
        ''' with midpoints away from zero.
        ''' </summary>
        Public Sub TextoSQL(ByVal valor As String)
            Dim numero As Decimal
            Dim cultura As CultureInfo = If(valor IsNot Nothing AndAlso Agrupado(valor), CultureInfo.CurrentCulture, CultureInfo.InvariantCulture)
            If valor Is Nothing OrElse Not Decimal.TryParse(valor.Trim, NumberStyles.Number Or NumberStyles.AllowExponent, cultura, numero) Then
                Text = ""
                TxtMonedaBase = "0"
                Return
            End If
            If TypeOf _decimales Is Integer Then
                numero = Math.Round(numero, CInt(_decimales), MidpointRounding.AwayFromZero)
                Text = numero.ToString("N" & CInt(_decimales), CultureInfo.CurrentCulture)
            Else
                Text = numero.ToString("#,##0.############################", CultureInfo.CurrentCulture)
            End If
            TxtMonedaBase = numero.ToString(CultureInfo.InvariantCulture)
        End Sub

        ''' <summary>Whether each group separator of the text stands before three digits, as the culture writes thousands.</summary>
        Private Shared Function Agrupado(ByVal valor As String) As Boolean
            Dim formato As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
            Dim entero As String = valor.Trim.Split({formato.NumberDecimalSeparator}, StringSplitOptions.None)(0)
            Return entero.Split({formato.NumberGroupSeparator}, StringSplitOptions.None).Skip(1).All(Function(grupo) grupo.Length = 3)
        End Function

        ''' <summary>Same as TextoSQL; the forms call it for the shown text they assign.</summary>
        Public Sub TextoText(ByVal valor As String)
            TextoSQL(valor)
        End Sub

        ''' <summary>
        ''' Only digits, one decimal separator and a leading minus are typed. Either "." or ","
        ''' writes the culture's decimal separator. Control keys such as Enter pass on to the
        ''' form's own handlers, which also see the refused keys.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then
                Dim resto As String = Text.Remove(SelectionStart, SelectionLength)
                Dim separador As String = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                If e.KeyChar = "."c OrElse e.KeyChar = ","c Then
                    If resto.Contains(separador) Then e.Handled = True Else e.KeyChar = separador(0)
                ElseIf e.KeyChar <> "-"c OrElse SelectionStart <> 0 OrElse resto.Contains("-") Then
                    e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

        ''' <summary>What was typed is formatted before the form's Validated handlers read it.</summary>
        Protected Overrides Sub OnValidated(ByVal e As EventArgs)
            If Not [ReadOnly] Then TextoSQL(Text)
            MyBase.OnValidated(e)
        End Sub

    End Class

End Namespace
