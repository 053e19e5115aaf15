Namespace Stock
Partial Module Principal

    ''' <summary>
    ''' Puts the program back on the taskbar after a screen shown as a dialog (which has no button of
    ''' its own there): FormParaQueSeMuestreEnLaBarraDeTareas shows for a moment and closes itself.
    ''' </summary>
    Public Sub MostrarEnBarraDeTareas()
        Dim f As New FormParaQueSeMuestreEnLaBarraDeTareas
        f.Show()
    End Sub

End Module
End Namespace
