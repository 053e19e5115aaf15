''' <summary>
''' Holds four strings and three string arrays behind plain read/write properties with no
''' validation. Both constructors pre-size the arrays, so callers can fill elements by index without
''' allocating them first.
''' </summary>
Public Class DatosBalanza

    Private chofer As String
    Private ci As String
    Private chapa As String
    Private numBascula As String
    Private arriba() As String
    Private laterales() As String
    Private aux() As String

    Public Sub New()
        ' In VB, ReDim gives an upper bound, so arriba gets 6 elements (0 to 5), laterales 8 and
        ' aux 2, each Nothing until assigned.
        ReDim arriba(5)
        ReDim laterales(7)
        ReDim aux(1)
    End Sub

    ''' <summary>
    ''' Same array sizes as the parameterless constructor; only this overload sets numBascula at
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal bascula As String)
        ReDim arriba(5)
        ReDim laterales(7)
        ReDim aux(1)
        Me.numBascula = bascula
    End Sub

    Public Property desChofer() As String
        Get
            Return chofer
        End Get
        Set(ByVal Value As String)
            chofer = Value
        End Set
    End Property

    Public Property ciChofer() As String
        Get
            Return ci
        End Get
        Set(ByVal Value As String)
            ci = Value
        End Set
    End Property

    Public Property chapaVehiculo() As String
        Get
            Return chapa
        End Get
        Set(ByVal Value As String)
            chapa = Value
        End Set
    End Property

    Public Property numeroBascula() As String
        Get
            Return numBascula
        End Get
        Set(ByVal Value As String)
            numBascula = Value
        End Set
    End Property

    Public Property precintasArriba() As String()
        Get
            ' Returns the array itself rather than a copy, so callers can fill elements in place;
            ' the setter stores any array given, including Nothing or one of another length.
            Return arriba
        End Get
        Set(ByVal Value As String())
            arriba = Value
        End Set
    End Property

    Public Property precintasLaterales() As String()
        Get
            Return laterales
        End Get
        Set(ByVal Value As String())
            laterales = Value
        End Set
    End Property

    Public Property precintasAux() As String()
        Get
            Return aux
        End Get
        Set(ByVal Value As String())
            aux = Value
        End Set
    End Property
End Class
