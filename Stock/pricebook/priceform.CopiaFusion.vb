Imports System.IO

Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the stock file picked in the list to look at and change its parts (selectOpt 0), as
    ''' the stock buttons open it for their own jobs: the part file is read again only for another
    ''' file, and a tax year with no sales file gets a new one.
    ''' </summary>
    Private Sub Selectbut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One stock file was selected please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
            Exit Sub
        End If
        If fileListBx1.SelectedIndex = -1 Or Trim(fileListBx1.Text) = "" Then
            MsgBox("No File was selected")
            Exit Sub
        End If
        Dim partpath As String = Trim(fileListBx1.Text)
        partpath = BCaseF(Mid(partpath, 1, Len(partpath) - 4), 0, 0)
        selectOpt = 0
        If FILENAME <> partpath Then
            FILENAME = partpath
            Cursor = Cursors.WaitCursor
            LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
            If Not File.Exists(NetPath & FILENAME & taxyear & ".Pbs") Then
                MsgBox("Starting new sales file", MsgBoxStyle.Information)
                resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
            End If
            Cursor = Cursors.Default
        End If
        listtype = 1
        listForm.Show()
        Hide()
    End Sub

    ''' <summary>
    ''' Copies the source part parttemp0(J) of FILENAME into TOFILENAME: over the target's part P,
    ''' or as a new part at the end when P is 0. presetcopy sets the target's stock: Yes the
    ''' source's, No the two added, Cancel the target's own (none for a new part). With presetsales
    ''' Yes the three tax years' sales are copied too; otherwise a new part starts with none. The
    ''' target keeps its record number, documents, build, order and back order fields.
    ''' </summary>
    Private Sub copypart(ByVal P As Integer)
        Dim sourcenum As Integer = CInt(Val(parttemp0(J).recordNum0))
        Dim targetnum As Integer
        partrec0 = parttemp0(J)
        If P > 0 Then
            If presetcopy = MsgBoxResult.No Then partrec0.Stock0 = Mid(Trim(Str(Val(partcopy0(P).Stock0) + Val(partrec0.Stock0))) + Space(8), 1, 8)
            If presetcopy = MsgBoxResult.Cancel Then partrec0.Stock0 = partcopy0(P).Stock0
            partrec0.recordNum0 = partcopy0(P).recordNum0
            partrec0.Documents0 = partcopy0(P).Documents0
            partrec0.Build0 = partcopy0(P).Build0
            partrec0.OnOrder0 = partcopy0(P).OnOrder0
            partrec0.backord0 = partcopy0(P).backord0
            partcopy0(P) = partrec0
            targetnum = CInt(Val(partrec0.recordNum0))
        Else
            copyarayENDI += 1
            targetnum = copyarayENDI
            If presetcopy = MsgBoxResult.Cancel Then partrec0.Stock0 = "0       "
            partrec0.recordNum0 = Format(targetnum, "####0")
            partrec0.Documents0 = "0"
            partrec0.Build0 = "0"
            partrec0.OnOrder0 = "0"
            partrec0.backord0 = "0"
        End If
        saveone(TOFILENAME & ".Pbr", 0, targetnum, 1, 448)
        For back As Integer = 0 To 2
            Dim year As String = Trim(Str(Val(taxyear) - back))
            If presetsales = MsgBoxResult.Yes Then
                loadone(FILENAME & year & ".Pbs", 0, sourcenum, 8, saleLn)
            ElseIf P = 0 Then
                clearsales()
            Else
                Continue For
            End If
            saveone(TOFILENAME & year & ".Pbs", 0, targetnum, 8, saleLn)
        Next
    End Sub

    ''' <summary>
    ''' Merges the source part parttemp0(J) into the target's matching part P: mergeckBox3 takes
    ''' its buy and cost prices, mergeckBox4 its sell prices. With box 3 alone the target's sell
    ''' prices stay, or, when the user chose to keep markups (keepmarkups 1), are set again from
    ''' their old markups over the new cost, formatted formatdol. A part whose cost changes is
    ''' dated this month.
    ''' </summary>
    Private Sub mergepart(ByVal P As Integer)
        partrec0 = partcopy0(P)
        If mergeckBox3.Checked Then
            Dim nogst As Decimal = Val(partrec0.TaxBeforMarkup0)
            Dim whole As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.wholeSale0), Val(partrec0.tax0), nogst)
            Dim bulk As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Bulk0), Val(partrec0.tax0), nogst)
            Dim trade As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Trade0), Val(partrec0.tax0), nogst)
            Dim retail As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Retail0), Val(partrec0.tax0), nogst)
            If Val(parttemp0(J).cost0) <> Val(partrec0.cost0) Then partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
            partrec0.buy0 = parttemp0(J).buy0
            partrec0.cost0 = parttemp0(J).cost0
            If keepmarkups = 1 And Not mergeckBox4.Checked Then
                partrec0.wholeSale0 = Format(GetSellF(Val(partrec0.cost0), whole, Val(partrec0.tax0), nogst), formatdol).PadRight(10)
                partrec0.Bulk0 = Format(GetSellF(Val(partrec0.cost0), bulk, Val(partrec0.tax0), nogst), formatdol).PadRight(10)
                partrec0.Trade0 = Format(GetSellF(Val(partrec0.cost0), trade, Val(partrec0.tax0), nogst), formatdol).PadRight(10)
                partrec0.Retail0 = Format(GetSellF(Val(partrec0.cost0), retail, Val(partrec0.tax0), nogst), formatdol).PadRight(10)
            End If
        End If
        If mergeckBox4.Checked Then
            partrec0.wholeSale0 = parttemp0(J).wholeSale0
            partrec0.Bulk0 = parttemp0(J).Bulk0
            partrec0.Trade0 = parttemp0(J).Trade0
            partrec0.Retail0 = parttemp0(J).Retail0
        End If
        partcopy0(P) = partrec0
        Dim targetnum As Integer = CInt(Val(partrec0.recordNum0))
        saveone(TOFILENAME & ".Pbr", 0, targetnum, 1, 448)
    End Sub
End Class
End Namespace
