' Works out thirteen non-negative differences between pairs of amount boxes on the reorder form,
' adds them into one total box, and then passes each of the fourteen result values to that box's
' TextoSQL method. Every value is read back from the text boxes with Val, so the boxes themselves
' and the form-level acumulado field carry the state between steps. Option Strict Off lets numbers
' be assigned straight to Text.
Option Strict Off
Option Explicit On
Namespace Stock
Partial Public Class PedidoResposicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each result box gets the first box of its pair minus the second, floored at zero; results
    ''' must all be written before the total is summed.
    ''' </summary>
    Private Sub CargarLineaPedido()

        ' Val reads only a leading number, so blank or non-numeric text counts as 0; e.g. 12 and 5
        ' give 7, while 5 and 12 give 0 instead of -7.
        If Val(TxtMoneda29.Text) >= Val(TxtMoneda42.Text) Then
            TxtMoneda4.Text = Val(TxtMoneda29.Text) - Val(TxtMoneda42.Text) 'ESto siginifica x que restaron lo 2dos
        Else
            TxtMoneda4.Text = 0
        End If

        If Val(TxtMoneda28.Text) >= Val(TxtMoneda41.Text) Then
            TxtMoneda5.Text = Val(TxtMoneda28.Text) - Val(TxtMoneda41.Text)
        Else
            TxtMoneda5.Text = 0
        End If

        If Val(TxtMoneda27.Text) >= Val(TxtMoneda40.Text) Then
            TxtMoneda6.Text = Val(TxtMoneda27.Text) - Val(TxtMoneda40.Text)
        Else
            TxtMoneda6.Text = 0
        End If

        If Val(TxtMoneda26.Text) >= Val(TxtMoneda39.Text) Then
            TxtMoneda7.Text = Val(TxtMoneda26.Text) - Val(TxtMoneda39.Text)
        Else
            TxtMoneda7.Text = 0
        End If

        If Val(TxtMoneda25.Text) >= Val(TxtMoneda38.Text) Then
            TxtMoneda8.Text = Val(TxtMoneda25.Text) - Val(TxtMoneda38.Text)
        Else
            TxtMoneda8.Text = 0
        End If

        If Val(TxtMoneda24.Text) >= Val(TxtMoneda37.Text) Then
            TxtMoneda9.Text = Val(TxtMoneda24.Text) - Val(TxtMoneda37.Text)
        Else
            TxtMoneda9.Text = 0
        End If

        If Val(TxtMoneda23.Text) >= Val(TxtMoneda36.Text) Then
            TxtMoneda10.Text = Val(TxtMoneda23.Text) - Val(TxtMoneda36.Text)
        Else
            TxtMoneda10.Text = 0
        End If

        If Val(TxtMoneda22.Text) >= Val(TxtMoneda35.Text) Then
            TxtMoneda11.Text = Val(TxtMoneda22.Text) - Val(TxtMoneda35.Text)
        Else
            TxtMoneda11.Text = 0
        End If

        If Val(TxtMoneda21.Text) >= Val(TxtMoneda34.Text) Then
            TxtMoneda12.Text = Val(TxtMoneda21.Text) - Val(TxtMoneda34.Text)
        Else
            TxtMoneda12.Text = 0
        End If

        If Val(TxtMoneda20.Text) >= Val(TxtMoneda33.Text) Then
            TxtMoneda13.Text = Val(TxtMoneda20.Text) - Val(TxtMoneda33.Text)
        Else
            TxtMoneda13.Text = 0
        End If

        If Val(TxtMoneda19.Text) >= Val(TxtMoneda32.Text) Then
            TxtMoneda14.Text = Val(TxtMoneda19.Text) - Val(TxtMoneda32.Text)
        Else
            TxtMoneda14.Text = 0
        End If

        If Val(TxtMoneda18.Text) >= Val(TxtMoneda31.Text) Then
            TxtMoneda15.Text = Val(TxtMoneda18.Text) - Val(TxtMoneda31.Text)
        Else
            TxtMoneda15.Text = 0
        End If

        ' This pair breaks the numbering pattern of the others, but its result box is still part
        ' of the total below.
        If Val(TxtMoneda60.Text) >= Val(TxtMoneda59.Text) Then
            TxtMoneda61.Text = Val(TxtMoneda60.Text) - Val(TxtMoneda59.Text)
        Else
            TxtMoneda61.Text = 0
        End If


        acumulado = 0
        ' Summing the result boxes rather than the raw pairs means each floored zero adds nothing;
        ' e.g. 7, 0 and 3 give 10.
        acumulado = Val(TxtMoneda4.Text) + _
         Val(TxtMoneda5.Text) + _
         Val(TxtMoneda6.Text) + _
         Val(TxtMoneda7.Text) + _
         Val(TxtMoneda8.Text) + _
         Val(TxtMoneda9.Text) + _
         Val(TxtMoneda10.Text) + _
         Val(TxtMoneda11.Text) + _
         Val(TxtMoneda12.Text) + _
         Val(TxtMoneda13.Text) + _
         Val(TxtMoneda14.Text) + _
         Val(TxtMoneda15.Text) + _
         Val(TxtMoneda61.Text)

        ' The number is turned into text implicitly because strict typing is off.
        TxtMoneda16.Text = acumulado

        ' Runs only after the total is set, so each box passes its final value, the total box
        ' included.
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
        TxtMoneda61.TextoSQL(TxtMoneda61.Text)
        TxtMoneda16.TextoSQL(TxtMoneda16.Text)

    End Sub

End Class
End Namespace
