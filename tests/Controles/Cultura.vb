Imports System.Globalization
Imports System.Threading
Imports Xunit

' Mono's WinForms and libgdiplus fail now and then when controls are created on several threads
' at once, so the test classes run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs a test under a culture, as the program runs under the machine's (es-PY).</summary>
Friend NotInheritable Class Cultura
    Implements IDisposable

    Private ReadOnly _anterior As CultureInfo

    Public Sub New(ByVal nombre As String)
        _anterior = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo(nombre)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = _anterior
    End Sub

End Class
