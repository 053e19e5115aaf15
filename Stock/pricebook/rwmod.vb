' Moves the pricebook's fixed-length record files between disk and shared arrays and records
' declared elsewhere (part0, cat0, pgroup0, HEAD0, custaray0, salearay0 and others), and parses
' delimited import and export text files. Single-record and small-table routines use FileOpen in
' Random mode with record length ln under NetPath and usually report the file's record count
' through the ByRef endi, with endi = 0 after a failure. Bulk loaders instead stream a file as
' text in ln-character blocks and slice fields out by character position. The totalling routines
' read one sales record per part record, in the same order, so the two files are walked in step.
' Each errorok handler treats runtime errors 70 and 75 as a locked file, waits a second through
' timedelay and retries before asking the user, and because file numbers 1, 2 and 3 are fixed, a
' routine holding one open must not call another that opens the same number.
Imports System.IO

Namespace pricebook
''' <summary>
''' Members of a Module are visible project-wide without qualification, so SortIndex and reci0 can
''' be read and set from any form, and every routine here works on that shared state rather than on
''' private copies.
''' </summary>
Module rwmod
    ''' <summary>
    ''' Set by ArraySort from its insortindex argument before the sort keys are built, and left at
    ''' that value afterwards for other code to read.
    ''' </summary>
    Public SortIndex As Integer
    ''' <summary>
    ''' VBFixedString makes FilePut and FileGet treat reci0 as exactly 5 characters, padding or
    ''' truncating, so it fills a fixed slot in a Random-mode record.
    ''' </summary>
    <VBFixedString(5)>
    Public reci0 As String
    Private TNetPath As String

    ''' <summary>
    ''' Sorts arr in place over the index range start..last by the ToString text of each element,
    ''' not by any numeric or field value. A parallel array of string keys is built for the whole
    ''' array, then Array.Sort(keys, items, index, length, comparer) reorders keys and items
    ''' together; length is last - start + 1, so start = 2 and last = 5 sorts the four elements at
    ''' 2, 3, 4 and 5. Keys compare as text, so "10" sorts ahead of "9". arr must be one-dimensional
    ''' and start at index 0 to line up with astr.
    ''' </summary>
    Public Sub ArraySort(ByRef arr As Array, insortindex As Integer, start As Integer, last As Integer)
        SortIndex = insortindex
        Dim i, upper As Integer
        upper = UBound(arr, 1)
        Dim astr(upper) As String
        For i = 0 To upper
            astr(i) = arr.GetValue(i).ToString
        Next i
        Array.Sort(astr, arr, start, last - start + 1, Nothing)
    End Sub
    ''' <summary>
    ''' Fills listtofill with the bare file names of the files directly inside frompath1 that match
    ''' patern; subfolders are not searched. On any error the user can press OK to carry on with the
    ''' next statement or Cancel to close the whole application.
    ''' </summary>
    Public Sub FillList(listtofill As ListBox, frompath1 As String, patern As String) 'patern = "*.txt"
        On Error GoTo errorcat
        listtofill.Items.Clear()
        Dim firstname_loc As String
        Dim namestart As Integer
        Dim filesPath As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        filesPath = My.Computer.FileSystem.GetFiles(frompath1, FileIO.SearchOption.SearchTopLevelOnly, patern)
        For Each foundFile In filesPath
            ' LastIndexOf is zero-based while Mid is one-based, so one step passes the backslash
            ' and one converts the base: for "C:\data\a.txt" the last "\" is at 7, namestart is 9,
            ' and Mid returns "a.txt".
            namestart = foundFile.ToString.LastIndexOf("\") + 2  'find last \ in path set at dir start
            listtofill.Items.Add(Mid(foundFile, namestart)) 'now add name only
        Next
        listtofill.Refresh()
        ' DoEvents processes pending window messages so the refreshed list repaints at once.
        Application.DoEvents()
        Exit Sub
errorcat:
        If MsgBox(" Error in file list load " & vbCr & Trim(firstname_loc) & vbCr & Err.Description & vbCr & "Cancel will end program !", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Cancel Then
            Application.Exit()
        End If
        ' Resume Next continues with the statement after the one that raised the error.
        Resume Next
    End Sub
    ''' <summary>
    ''' Reads or writes a whole text file in one call: rw = 0 replaces textstr with the file's
    ''' content, and any other rw writes textstr out, appending when append is True and overwriting
    ''' otherwise. textstr is ByRef so the read result reaches the caller; after a failed read it
    ''' keeps whatever the caller passed in. openname is used as given, not prefixed with NetPath.
    ''' </summary>
    Public Sub loadfiletext(openname As String, ByRef textstr As String, append As Boolean, rw As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok
        If rw = 0 Then
            textstr = My.Computer.FileSystem.ReadAllText(openname)
        Else
            My.Computer.FileSystem.WriteAllText(openname, textstr, append)
        End If
        Exit Sub
errorok:
        ' Errors 70 and 75 are handled as a busy file: wait one second and Resume the same
        ' statement. The first five consecutive lock errors retry silently; on the sixth the user
        ' is asked, where Retry resets the counter for another round and Cancel falls through to
        ' the failure message below.
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                ' The button flags YesNo (4) plus OkCancel (1) add to 5, the RetryCancel set, so
                ' the dialog offers Retry and Cancel and the comparison with MsgBoxResult.Retry
                ' can succeed; ApplicationModal is 0 and adds nothing.
                If MsgBox(NetPath & openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        ' Reached for any other error or after Cancel on the lock prompt; the routine then returns
        ' normally, so the caller gets no error code and has to judge the result from textstr.
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Opens openname exactly as given, without NetPath, as a Random-mode file of ln-byte records
    ''' locked against other readers and writers, reports the record count in endi, and for typ 30
    ''' writes pupfile0 as record rcnum; any other typ only measures the file. Random-mode FileOpen
    ''' creates a missing file, which then counts 0 records.
    ''' </summary>
    Public Sub saveNoPath(openname As String, ByRef endi As Integer, ByRef rcnum As Integer, typ As Integer, ln As Integer) 'open file with no path
        Dim erLoop As Integer = 0
        On Error GoTo errorok
        FileOpen(1, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        ' LOF is the file length in bytes; dividing by the record length and formatting with "0"
        ' rounds to a whole count, so a 900-byte file with ln 448 gives 2.009, formatted as "2",
        ' and Val turns it back into a number.
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 30 Then
            FilePut(1, pupfile0, rcnum)
        End If
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        ' On a non-lock error or a cancelled retry the file is closed, endi is set to 0 and a
        ' message is shown; callers see the failure only as endi = 0, the same value an empty file
        ' gives.
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be saved " & Str(Err.Number) & " - " & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal)
    End Sub
    ''' <summary>
    ''' Same opening rules as saveNoPath, but reading: typ 2 loads record rcnum into utilfile0 and
    ''' typ 30 into pupfile0, while any other typ only returns the record count.
    ''' </summary>
    Public Sub loadNoPath(openname As String, ByRef endi As Integer, ByRef rcnum As Integer, typ As Integer, ln As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok
        FileOpen(1, openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 2 Then
            FileGet(1, utilfile0, rcnum)
        End If
        If typ = 30 Then
            FileGet(1, pupfile0, rcnum)
        End If
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Loads the group table (typ 5) from NetPath &amp; openname into pgroup0(1..99), creating it
    ''' on first use. For an empty file it writes 99 placeholder groups named "XXX" padded to 20 and
    ''' leaves endi at 0, so the read loop below does nothing and pgroup0 keeps the values just
    ''' written. For a non-empty file endi is forced to 99, so exactly 99 records are read whatever
    ''' the file length.
    ''' </summary>
    Public Sub LOADFile(openname As String, ByRef endi As Integer, typ As Integer, ln As Integer) 'openfile as file with no path creatd
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok
        endi = 1            'open file
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, ln)
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 5 Then
            If endi = 0 Then
                For I = 1 To 99
                    ' Only groupname0 is set here; the other fields of each pgroup0 element are
                    ' written with whatever they currently hold.
                    pgroup0(I).groupname0 = "XXX".PadRight(20)
                    FilePut(1, pgroup0(I), I)
                Next
            Else : endi = 99
            End If
        End If
        ' With any typ other than 5 the loop runs without reading, so the call only measures the
        ' file and returns its record count.
        For I = 1 To endi
            If typ = 5 Then
                FileGet(1, pgroup0(I), I)
            End If
        Next
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then          'if file is locked the pause for 1 sec and try again
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File Locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else : Resume
            End If
        End If
        FileClose(1)
        MsgBox(openname & Str(I) & " Record could not be loaded " & Str(Err.Number) & Err.Description & " loadfiles")
        endi = 0
    End Sub
    ''' <summary>
    ''' Reads record rcnum from NetPath &amp; openname into the shared record chosen by typ (1
    ''' partrec0, 2 cat0(rcnum), 3 CATREC0, 5 HEAD0(rcnum), 6 AllSetup0, 7 CompSetup0, 8
    ''' salefileRec0.salesmonth0, 9 CHECKPart0, 10 custrec0, 11 fileNote0.Note0, 12 Buildrec0, 14
    ''' importsetup0, 26 pinSetup0) and returns the file's record count in endi. Typ 2 and 5 index
    ''' their arrays by rcnum, so those arrays need room at that index. ln must equal the target's
    ''' record length or the fields come back shifted; an unlisted typ reads nothing.
    ''' </summary>
    Public Sub loadone(openname As String, ByRef endi As Integer, ByRef rcnum As Integer, typ As Integer, ln As Integer) ' load 1 record
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        ' The formatted count is text; assigning it to the Integer endi converts it implicitly.
        endi = Format(LOF(1) / ln, "0")
        If typ = 1 Then
            FileGet(1, partrec0, rcnum)
        End If
        If typ = 2 Then
            FileGet(1, cat0(rcnum), rcnum)
        End If
        If typ = 3 Then
            FileGet(1, CATREC0, rcnum)
        End If
        If typ = 5 Then
            FileGet(1, HEAD0(rcnum), rcnum)
        End If
        If typ = 6 Then
            FileGet(1, AllSetup0, rcnum)
        End If
        If typ = 7 Then
            FileGet(1, CompSetup0, rcnum)
        End If
        If typ = 8 Then
            FileGet(1, salefileRec0.salesmonth0, rcnum)
        End If
        If typ = 9 Then
            FileGet(1, CHECKPart0, rcnum)
        End If
        If typ = 10 Then
            FileGet(1, custrec0, rcnum)
        End If
        If typ = 11 Then
            FileGet(1, fileNote0.Note0, rcnum)
        End If
        If typ = 12 Then
            FileGet(1, Buildrec0, rcnum)
        End If
        If typ = 14 Then
            FileGet(1, importsetup0, rcnum)
        End If
        If typ = 26 Then
            FileGet(1, pinSetup0, rcnum)
        End If
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Writes the shared record chosen by typ at position rcnum, using loadone's typ numbers plus 0
    ''' (rub), 16 (docmanform.Docrec0), 17 (pgroup0(rcnum)) and 25 (hotkey0(rcnum)). Writing past
    ''' the end extends the file. endi gets the count measured before the write, so after an append
    ''' it is one below the new length. Lock errors here retry silently nine times before the
    ''' prompt, not five.
    ''' </summary>
    Public Sub saveone(openname As String, ByRef endi As Integer, ByRef rcnum As Integer, typ As Integer, ln As Integer) ' save 1 record
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok 'save 1 record
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        If typ = 0 Then
            FilePut(1, rub, rcnum)
        End If
        If typ = 1 Then
            ' A part is stamped with its own position before writing: record 42 stores "42" in
            ' recordNum0, formatted with "####0".
            partrec0.recordNum0 = Format(rcnum, "####0")
            FilePut(1, partrec0, rcnum)
        End If
        If typ = 2 Then
            FilePut(1, cat0(rcnum), rcnum)
        End If
        If typ = 3 Then
            FilePut(1, CATREC0, rcnum)
        End If
        If typ = 5 Then
            FilePut(1, HEAD0(rcnum), rcnum)
        End If
        If typ = 6 Then
            FilePut(1, AllSetup0, rcnum)
        End If
        If typ = 7 Then
            FilePut(1, CompSetup0, rcnum)
        End If
        If typ = 8 Then
            FilePut(1, salefileRec0.salesmonth0, rcnum)
        End If
        If typ = 9 Then
            FilePut(1, CHECKPart0, rcnum)
        End If
        If typ = 10 Then
            FilePut(1, custrec0, rcnum)
        End If
        If typ = 11 Then
            FilePut(1, fileNote0.Note0, rcnum)
        End If
        If typ = 12 Then
            FilePut(1, Buildrec0, rcnum)
        End If
        If typ = 14 Then
            FilePut(1, importsetup0, rcnum)
        End If
        If typ = 16 Then
            FilePut(1, docmanform.Docrec0, rcnum)
        End If
        If typ = 17 Then
            FilePut(1, pgroup0(rcnum), rcnum)
        End If
        If typ = 25 Then
            FilePut(1, hotkey0(rcnum), rcnum)
        End If
        If typ = 26 Then
            FilePut(1, pinSetup0, rcnum)
        End If
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 10 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be saved " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Places partrec0 in the first free slot of the part file, or appends it, and returns the slot
    ''' in rcnum. A slot counts as free when part0 shows a blank part number and the record read
    ''' back from disk into CHECKPart0 is blank too, so a slot that memory shows empty but the file
    ''' has filled is passed over. part0 must be loaded and sized past the file's record count, as
    ''' LOADpartFile leaves it.
    ''' </summary>
    Public Sub SaveNewRec(openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ln As Integer) 'save new certain Partrec
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        rcnum = 0
        For I = 1 To endi
            If Trim(part0(I).partnum0) = "" Then
                FileGet(1, CHECKPart0, I)
                If Trim(CHECKPart0.partnum0) = "" Then
                    rcnum = I
                    Exit For
                End If
            End If
        Next
        ' With no free slot the record goes one past the end: 120 records and none blank make
        ' rcnum and endi 121. A record beyond 50000 is refused, the file is closed and endi set to
        ' 0 with nothing written.
        If rcnum = 0 Then
            rcnum = endi + 1
            endi += 1
            If endi > 50000 Then
                MsgBox(" Record File is FULL 50000 only")
                FileClose(1)
                endi = 0
                Exit Sub
            End If
        End If
        ' Trim removes the leading space Str gives positive numbers, so slot 121 is stored as
        ' "121". The in-memory part0(rcnum) is updated before the disk write so both agree, which
        ' needs part0 to have room at rcnum; LOADpartFile leaves 500 spare slots for this.
        partrec0.recordNum0 = Trim(Str(rcnum))
        part0(rcnum) = partrec0
        ' rub is a shared string that saveone also writes for typ 0 and OptimisepartFile reuses as
        ' a Format pattern.
        rub = " "
        FilePut(1, partrec0, rcnum)
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " savenew Record could not be saved " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Loads the whole part file into part0 by streaming it as text instead of FileGet, slicing
    ''' each ln-character block into fields by fixed position. FileOpen is used first only to
    ''' measure the file: a new or empty file gets part0 and parttemp0 with 500 blank slots and endi
    ''' 0. Otherwise both arrays get 500 spare slots beyond the record count, so SaveNewRec can add
    ''' parts without resizing, and endi returns the record count.
    ''' </summary>
    Public Sub LOADpartFile(openname As String, ByRef endi As Integer, ln As Integer)
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok                  '  part file is load to only 500 record string control not 50000
        FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0") : If endi = 0 Then
            FileClose(2)
            ReDim part0(500)
            ReDim parttemp0(500)
            Exit Sub
        Else : FileClose(2)
        End If
        endi = 1            'open file
        ' FileShare.ReadWrite lets other processes keep the file open for writing while it is read
        ' here; the buffer is one record long.
        Dim parFile As New System.IO.FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        Dim parfilepoint, cnt As Integer
        parfilepoint = parFile.Length / ln
        ReDim part0(parfilepoint + 500)         'create array
        ReDim parttemp0(parfilepoint + 500)    'create array
        Dim readpart As New IO.StreamReader(parFile)
        ' VB sizes arrays by upper bound, so this holds ln + 1 characters; ReadBlock fills the
        ' first ln and the last slot keeps its default value.
        Dim partToberead(ln) As Char
        Dim s As String
        cnt = 1
        Do While cnt <= parfilepoint
            readpart.ReadBlock(partToberead, 0, (ln))
            s = New String(partToberead)
            If Len(s) <> ln + 1 Then
                MsgBox(("price file has a data error at" & Str(cnt)))
            End If
            ' recordNum0 comes from the record's position in the file, not from its first five
            ' stored characters; the field slices start at 6.
            part0(cnt).recordNum0 = Trim(Format(cnt, "####0"))
            ' Field layout by (start, length): group 6,15; part number 21,15; name 36,45;
            ' catalogue 81,20; link fields 101 to 126; one-character flags 127 to 134; then the
            ' ten-character price columns from 135 (buy, cost at 145, tax 4 wide at 155, wholesale
            ' 159, bulk 169, trade 179, retail 189). These offsets must match ln and the layout
            ' FilePut writes for partrec0, and LOADpartTotal repeats several of them.
            part0(cnt).groupNam0 = Mid(s, 6, 15)
            part0(cnt).partnum0 = Mid(s, 21, 15)
            part0(cnt).partname0 = Mid(s, 36, 45)
            part0(cnt).catalogNum0 = Mid(s, 81, 20)
            part0(cnt).LinkPartNum0 = Mid(s, 101, 15)
            part0(cnt).LinkPartQut0 = Mid(s, 116, 6)
            part0(cnt).LinkPartrecnum0 = Mid(s, 122, 5)
            part0(cnt).minstk0 = Mid(s, 127, 1)
            part0(cnt).Points0 = Mid(s, 128, 1)
            part0(cnt).Musthave0 = Mid(s, 129, 1)
            part0(cnt).Build0 = Mid(s, 130, 1)
            part0(cnt).AskQut0 = Mid(s, 131, 1)
            part0(cnt).AskPrice0 = Mid(s, 132, 1)
            part0(cnt).AskDiscount0 = Mid(s, 133, 1)
            part0(cnt).AskCostAt0 = Mid(s, 134, 1)
            part0(cnt).buy0 = Mid(s, 135, 10)
            part0(cnt).cost0 = Mid(s, 145, 10)
            part0(cnt).tax0 = Mid(s, 155, 4)
            part0(cnt).WholeSale0 = Mid(s, 159, 10)
            part0(cnt).Bulk0 = Mid(s, 169, 10)
            part0(cnt).Trade0 = Mid(s, 179, 10)
            ' Retail is normalised through Val and a fixed pattern that keeps two to four
            ' decimals: a stored "12.5" becomes "00012.50" and "3.14159" becomes "00003.1416".
            part0(cnt).Retail0 = Format(Val(Mid(s, 189, 10)), "00000.00##")
            ' RollBackCode0 and the second price set at 203 to 262 are the roll-back copy that
            ' OptimisepartFile typ 16 saves and typ 7 restores.
            part0(cnt).RollBackCode0 = Mid(s, 199, 3)
            part0(cnt).RBPoints0 = Mid(s, 202, 1)
            part0(cnt).buy20 = Mid(s, 203, 10)
            part0(cnt).cost20 = Mid(s, 213, 10)
            part0(cnt).WholeSale20 = Mid(s, 223, 10)
            part0(cnt).bulk20 = Mid(s, 233, 10)
            part0(cnt).Trade20 = Mid(s, 243, 10)
            part0(cnt).Retail20 = Mid(s, 253, 10)
            part0(cnt).PerPack0 = Mid(s, 263, 6)
            part0(cnt).NormHeld0 = Mid(s, 269, 6)
            part0(cnt).ReOrderAt0 = Mid(s, 275, 6)
            part0(cnt).Stock0 = Mid(s, 281, 8)
            part0(cnt).OnOrder0 = Mid(s, 289, 6)
            part0(cnt).PartDate0 = Mid(s, 295, 5)
            part0(cnt).SuppAct0 = Mid(s, 300, 5)
            part0(cnt).AddValInStock0 = Mid(s, 305, 1)
            part0(cnt).TaxBeforMarkup0 = Mid(s, 306, 1)
            part0(cnt).categoryNum0 = Mid(s, 307, 3)
            part0(cnt).TempTag0 = Mid(s, 310, 1)
            part0(cnt).NoPrint0 = Mid(s, 311, 1)
            part0(cnt).Documents0 = Mid(s, 312, 1)
            part0(cnt).partpict0 = Mid(s, 313, 35)
            part0(cnt).bin0 = Mid(s, 348, 6)
            part0(cnt).Hire0 = Mid(s, 354, 1)
            part0(cnt).backord0 = Mid(s, 355, 6)
            part0(cnt).oldStock0 = Mid(s, 361, 6)
            part0(cnt).partnote0 = Mid(s, 367, 50)

            part0(cnt).Height0 = Mid(s, 417, 4)
            part0(cnt).Width0 = Mid(s, 421, 4)
            part0(cnt).Thick0 = Mid(s, 425, 4)
            part0(cnt).Weight0 = Mid(s, 429, 8)
            part0(cnt).tagopen0 = Mid(s, 437, 1)
            part0(cnt).order0 = Mid(s, 438, 5)
            part0(cnt).Spare0 = Mid(s, 443, 6)
            cnt += 1
        Loop
        readpart = Nothing     'close the streader
        parFile.Close()         'and file stream    parfilepoint
        ' endi returns the number of records sliced into part0.
        endi = parfilepoint
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then           'if file is locked the pause for 1 sec and try again
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        ' parFile is tested because the error can come from the measuring FileOpen before the
        ' stream exists; FileClose(2) releases that measuring open if it was still held.
        readpart = Nothing     'close the streader
        If parFile IsNot Nothing Then
            parFile.Close() 'and file stream
        End If
        FileClose(2)
        MsgBox(openname & cnt & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub
    Public Sub LOADpartTotal(openname As String, typ As Integer, ByRef endi As Integer, ln As Integer, taxyeartext As String)  ' open part file summarise month Quts   short musthaves
        Dim rcnum, erLoop As Integer
        erLoop = 0
        On Error GoTo errorok                   ' summarises total values or sales now for year quts or month qut forcast
        ' The four accumulators are cleared on each call, so totals never carry over from an
        ' earlier run.
        subtot = 0 : negtot = 0 : Gtot = 0 : wtot = 0
        If System.IO.File.Exists(NetPath & openname) = False Then
            endi = 0 : Exit Sub
        Else
            FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        End If
        endi = Format(LOF(2) / ln, "0") : If endi = 0 Then                  'open file
            FileClose(2)
            Exit Sub
        Else : FileClose(2)
        End If
        endi = 1                                                        '  stream part and sales file
        Dim g As Decimal
        Dim parFile As New System.IO.FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        ' Dropping the last four characters strips the extension, so "stock.fil" passes "stock" to
        ' BCaseF; the sales file is that result plus taxyeartext plus ".pbs".
        Dim Salesfile As String = BCaseF(Mid(openname, 1, Len(openname) - 4), 0, 0)
        If typ = 1 Then
            ' For typ 1 only, errors are ignored while the sales stream is opened, so a
            ' stock-value run goes ahead when that year's sales file does not exist; typ 1 never
            ' reads it, and the errorok handler is restored right after.
            On Error Resume Next    'old one year change quts after new sale year reset
        End If
        Dim Salesfile1 As New System.IO.FileStream(NetPath & Salesfile & taxyeartext & ".pbs", FileMode.Open, FileAccess.Read, FileShare.ReadWrite, saleLn)
        Dim salefilepoint As Integer
        Dim readsale As New IO.StreamReader(Salesfile1)              'read the sale file
        On Error GoTo errorok
        Dim saletoberead(saleLn) As Char
        Dim s As String
        endi = Val(parFile.Length / ln)
        ' ReDim without Preserve discards the previous part0, so after this call part0 holds only
        ' the fields the typ 1 branch fills, with every other field empty.
        ReDim part0(endi + 2)

        ' rcnum is how many years taxyeartext lies before the current taxyear: taxyear 10 and
        ' taxyeartext 8 give rcnum 2.
        If typ = 3 Or typ = 4 Then
            rcnum = Val(taxyear) - Val(taxyeartext)
        End If
        If typ = 4 Then
            rcnum = Val(taxyear) - Val(taxyeartext)             'year of sale
            ' ReDim Preserve keeps totals already in salearay0(rcnum) while making sure it has
            ' month slots 0 to 12, so several calls into the same year slot accumulate.
            ReDim Preserve salearay0(rcnum).salemonth0(12)              ' 13 months
        End If

        Dim readpart1 As New IO.StreamReader(parFile)           'stream read part file
        Dim partToberead(ln) As Char
        Dim t As String
        For I = 1 To endi
            readpart1.ReadBlock(partToberead, 0, (ln))
            t = New String(partToberead)
            ' Only parts with a non-blank part number count, and only when the in-stock flag at
            ' 305 is "Y" or the shared stockall is 6.
            If typ = 1 And Trim(Mid(t, 21, 15)) <> "" Then
                part0(I).AddValInStock0 = Mid(t, 305, 1)
                If part0(I).AddValInStock0 = "Y" Or stockall = 6 Then
                    part0(I).minstk0 = Mid(t, 127, 1)
                    part0(I).cost0 = Mid(t, 145, 10)
                    part0(I).NormHeld0 = Mid(t, 269, 6)
                    part0(I).Stock0 = Mid(t, 281, 8)
                    ' Negative stock counts as zero only when minstk0 is "1"; otherwise it lowers
                    ' the totals.
                    If Val(part0(I).Stock0) < 0 And part0(I).minstk0 = "1" Then 'ignore minus stock
                        g = 0
                    Else
                        g = Val(part0(I).Stock0)
                    End If
                    ' When the flag at 306 is non-zero, tax is cost times the rate at 155 over
                    ' 100, else 0. Worked: cost 10, rate 15, flag 1, stock 4, retail 20, wholesale
                    ' 16 and NormHeld 6 give tax 1.5 and postot 11.5, adding 80 to Gtot, 64 to
                    ' wtot, 46 to subtot and 69 to negtot.
                    If Val(Mid(t, 306, 1)) <> 0 Then
                        tax = Val(Mid(t, 145, 10)) * (Val(Mid(t, 155, 4)) / 100)
                    Else : tax = 0
                    End If
                    tot = Val(Mid(t, 189, 10)) : Gtot += (tot * g)
                    wtot += (Val(Mid(t, 159, 10)) * g)
                    postot = (Val(part0(I).cost0) + tax)
                    subtot += (postot * g)
                    negtot += (postot * Val(part0(I).NormHeld0))
                End If
            End If                ' end part total
            If typ = 3 Then                    'add year to year end totals
                ' The category at 307 minus 100 gives H; only categories above 100 are totalled,
                ' and each year back shifts the slot by 50, so category 103 lands in salearay0(3)
                ' this year and salearay0(53) one year back. Row 0, month slot rcnum, collects
                ' that year's grand total.
                H = (Val(Mid(t, 307, 3))) - 100
                Rub = Mid(t, 305, 1)
                ' The sales block is read before any filter so the sales stream stays aligned with
                ' the part stream even for parts that are skipped.
                readsale.ReadBlock(saletoberead, 0, saleLn)         ' read sale file back up by readblock
                s = New String(saletoberead)       ' total up the sales file this year and the add 1 2 3 year so fwd
                If H > 0 Then
                    If Trim(Rub) = "Y" Or stockall = 6 Then
                        H += (50 * rcnum)                                  ' move 51 + rec group to it correct place
                        ' A sales record is 13 blocks of 48 characters: block 0 at position 1,
                        ' then month K at 1 + 48K, each block holding four 12-character numbers in
                        ' the order cost, SoldEx, sold, soldQut. For K = 2 they start at 97, 109,
                        ' 121 and 133.
                        salearay0(H).salemonth0(0).cost += Val(Mid(s, 1, 12))
                        salearay0(H).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                        salearay0(H).salemonth0(0).sold += Val(Mid(s, 25, 12))
                        salearay0(H).salemonth0(0).soldQut += Val(Mid(s, 37, 12))
                        salearay0(0).salemonth0(0 + rcnum).cost += Val(Mid(s, 1, 12))
                        salearay0(0).salemonth0(0 + rcnum).SoldEx += Val(Mid(s, 13, 12))
                        salearay0(0).salemonth0(0 + rcnum).sold += Val(Mid(s, 25, 12))
                        salearay0(0).salemonth0(0 + rcnum).soldQut += Val(Mid(s, 37, 12))
                        For K = 1 To 12
                            salearay0(H).salemonth0(K).cost += Val(Mid(s, (1 + (48 * K)), 12))
                            salearay0(H).salemonth0(K).SoldEx += Val(Mid(s, (13 + (48 * K)), 12))
                            salearay0(H).salemonth0(K).sold += Val(Mid(s, (25 + (48 * K)), 12))
                            salearay0(H).salemonth0(K).soldQut += Val(Mid(s, (37 + (48 * K)), 12))
                        Next
                    End If
                End If
            End If
            If typ = 4 Then     'add year to a specific year
                ' As in typ 3 the block is read before filtering; here every category adds into
                ' the single year slot rcnum, but parts with a blank number are still skipped.
                readsale.ReadBlock(saletoberead, 0, saleLn)         ' read sale file back up by readblock
                Rub = Mid(t, 305, 1)
                If Trim(Rub) = "Y" Or stockall = 6 Then
                    If Trim(Mid(t, 21, 15)) <> "" Then
                        s = New String(saletoberead)       ' total up the sales file this year and the add 1 2 3 year so fwd
                        salearay0(rcnum).salemonth0(0).cost += Val(Mid(s, 1, 12))
                        salearay0(rcnum).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                        salearay0(rcnum).salemonth0(0).sold += Val(Mid(s, 25, 12))
                        salearay0(rcnum).salemonth0(0).soldQut += Val(Mid(s, 37, 12))
                        For H = 1 To 12
                            salearay0(rcnum).salemonth0(H).cost += Val(Mid(s, (1 + (48 * H)), 12))
                            salearay0(rcnum).salemonth0(H).SoldEx += Val(Mid(s, (13 + (48 * H)), 12))
                            salearay0(rcnum).salemonth0(H).sold += Val(Mid(s, (25 + (48 * H)), 12))
                            salearay0(rcnum).salemonth0(H).soldQut += Val(Mid(s, (37 + (48 * H)), 12))
                        Next
                    End If
                End If
            End If
        Next
        readpart1 = Nothing     'close the streader
        readsale = Nothing     'close the streader
        parFile.Close()         'and file stream
        If Salesfile1 IsNot Nothing Then
            Salesfile1.Close()
        End If
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then     'if file is locked the pause for 1 sec and try again
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        readpart1 = Nothing     'close the streader
        readsale = Nothing     'close the streader
        If parFile IsNot Nothing Then
            parFile.Close() 'and file stream
        End If
        If Salesfile1 IsNot Nothing Then
            Salesfile1.Close() 'and file stream
        End If
        FileClose(2)
        ' Any error that is not a lock, including a missing sales file for typ 3 or 4, ends here
        ' with endi 0.
        MsgBox("Sales file may not have been started for year, Open file first to make sales file." & vbCr & openname & Str(I) & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub

    ''' <summary>
    ''' Builds sales summaries from one year's sales file; the part file is opened only to count its
    ''' records, and that count drives the loop, one sales block per part. Which rows count comes
    ''' from the shared arrays cost (a value of 1 selects row I), cost2 (category code) and part0
    ''' (supplier). typ 2 and 6 copy each row into salearay0(I) with a running total in row 0, typ 3
    ''' and 4 add into category and year slots as LOADpartTotal does, and typ 5 totals by supplier
    ''' in suppsalearay0.
    ''' </summary>
    Public Sub LOADListSalesTotals(openname As String, typ As Integer, ByRef endi As Integer, ln As Integer, taxyeartext As String)  ' open part file summarise month Quts   short musthaves
        Dim rcnum, erLoop, spot As Integer
        Dim s As String
        erLoop = 0
        On Error GoTo errorok                   ' summarises total values or sales now for year quts or month qut forcast
        FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0") : If endi = 0 Then                  'open file
            FileClose(2)
            Exit Sub
        Else : FileClose(2)
        End If
        Dim Salesfile As String = BCaseF(Mid(openname, 1, Len(openname) - 4), 0, 0)
        Dim Salesfile1 As New System.IO.FileStream(NetPath & Salesfile & taxyeartext & ".pbs", FileMode.Open, FileAccess.Read, FileShare.ReadWrite, saleLn)
        Dim readsale As New IO.StreamReader(Salesfile1)              'read the sale file
        Dim saletoberead(saleLn) As Char

        ' A sales file with fewer records than the part file only raises a warning here.
        If endi > Val(Salesfile1.Length / saleLn) Then
            MsgBox(taxyeartext & " Sales file length not the same as parts file or missing")
        End If
        ' P is a shared variable set to the sales record count.
        P = Salesfile1.Length / saleLn
        If typ = 2 Then
            ' For typ 2 and 6 salearay0 is rebuilt with one slot per part plus two, dropping
            ' earlier contents; only row 0 gets its month slots here, the others as each row is
            ' visited.
            ReDim salearay0(endi + 2)
            ReDim salearay0(0).salemonth0(12)
            H = 0
        End If

        If typ = 3 Then
            rcnum = Val(taxyear) - Val(taxyeartext)
        End If
        If typ = 4 Then
            rcnum = Val(taxyear) - Val(taxyeartext)             'year of sale
            ReDim Preserve salearay0(rcnum).salemonth0(12)              ' 13 months
        End If
        If typ = 5 Then
            rcnum = Val(taxyear) - Val(taxyeartext)
        End If

        If typ = 6 Then
            ReDim salearay0(endi + 2)
            ReDim salearay0(0).salemonth0(12)
            H = 0
        End If

        For I = 1 To endi
            readsale.ReadBlock(saletoberead, 0, saleLn)         ' read sale file back up by readblock
            ' Under typ 2 an unselected row still gets its 13 empty month slots, so later code can
            ' index every row.
            If cost(I) = 1 Then
                If typ = 2 Then
                    ' Rows are assigned with = rather than +=, so each holds exactly its own
                    ' part's figures while row 0 sums the selected parts.
                    ReDim salearay0(I).salemonth0(12)
                    s = New String(saletoberead)
                    salearay0(I).salemonth0(0).cost = Val(Mid(s, 1, 12))
                    salearay0(I).salemonth0(0).SoldEx = Val(Mid(s, 13, 12))
                    salearay0(I).salemonth0(0).sold = Val(Mid(s, 25, 12))
                    salearay0(I).salemonth0(0).soldQut = Val(Mid(s, 37, 12))

                    salearay0(0).salemonth0(0).cost += Val(Mid(s, 1, 12))
                    salearay0(0).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                    salearay0(0).salemonth0(0).sold += Val(Mid(s, 25, 12))
                    salearay0(0).salemonth0(0).soldQut += Val(Mid(s, 37, 12))

                    For H = 1 To 12
                        salearay0(I).salemonth0(H).cost = Val(Mid(s, (1 + (48 * H)), 12))
                        salearay0(I).salemonth0(H).SoldEx = Val(Mid(s, (13 + (48 * H)), 12))
                        salearay0(I).salemonth0(H).sold = Val(Mid(s, (25 + (48 * H)), 12))
                        salearay0(I).salemonth0(H).soldQut = Val(Mid(s, (37 + (48 * H)), 12))
                        salearay0(0).salemonth0(H).cost += Val(Mid(s, (1 + (48 * H)), 12))
                        salearay0(0).salemonth0(H).SoldEx += Val(Mid(s, (13 + (48 * H)), 12))
                        salearay0(0).salemonth0(H).sold += Val(Mid(s, (25 + (48 * H)), 12))
                        salearay0(0).salemonth0(H).soldQut += Val(Mid(s, (37 + (48 * H)), 12))
                    Next
                End If
                If typ = 3 Then
                    ' cost2(I) supplies the category code here, with the same 50-slots-per-year
                    ' placement as LOADpartTotal.
                    H = cost2(I) - 100
                    If H > 0 Then
                        s = New String(saletoberead)
                        H += (50 * rcnum)
                        salearay0(H).salemonth0(0).cost += Val(Mid(s, 1, 12))
                        salearay0(H).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                        salearay0(H).salemonth0(0).sold += Val(Mid(s, 25, 12))
                        salearay0(H).salemonth0(0).soldQut += Val(Mid(s, 37, 12))
                        salearay0(0).salemonth0(0 + rcnum).cost += Val(Mid(s, 1, 12))
                        salearay0(0).salemonth0(0 + rcnum).SoldEx += Val(Mid(s, 13, 12))
                        salearay0(0).salemonth0(0 + rcnum).sold += Val(Mid(s, 25, 12))
                        salearay0(0).salemonth0(0 + rcnum).soldQut += Val(Mid(s, 37, 12))
                        For K = 1 To 12
                            salearay0(H).salemonth0(K).cost += Val(Mid(s, (1 + (48 * K)), 12))
                            salearay0(H).salemonth0(K).SoldEx += Val(Mid(s, (13 + (48 * K)), 12))
                            salearay0(H).salemonth0(K).sold += Val(Mid(s, (25 + (48 * K)), 12))
                            salearay0(H).salemonth0(K).soldQut += Val(Mid(s, (37 + (48 * K)), 12))
                        Next
                    End If
                End If
                If typ = 4 Then
                    s = New String(saletoberead)       ' total up the sales file this year and the add 1 2 3 year so fwd
                    salearay0(rcnum).salemonth0(0).cost += Val(Mid(s, 1, 12))
                    salearay0(rcnum).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                    salearay0(rcnum).salemonth0(0).sold += Val(Mid(s, 25, 12))
                    salearay0(rcnum).salemonth0(0).soldQut += Val(Mid(s, 37, 12))
                    For H = 1 To 12
                        salearay0(rcnum).salemonth0(H).cost += Val(Mid(s, (1 + (48 * H)), 12))
                        salearay0(rcnum).salemonth0(H).SoldEx += Val(Mid(s, (13 + (48 * H)), 12))
                        salearay0(rcnum).salemonth0(H).sold += Val(Mid(s, (25 + (48 * H)), 12))
                        salearay0(rcnum).salemonth0(H).soldQut += Val(Mid(s, (37 + (48 * H)), 12))
                    Next
                End If
            Else
                If typ = 2 Then
                    ReDim salearay0(I).salemonth0(12)
                End If
            End If
            ' Supplier totals ignore the cost selection and use part0(I).SuppAct0, so part0 must
            ' already hold the supplier field for each row, as LOADpartFile fills it; rows with
            ' supplier 0 or blank are skipped. suppsalearay0 is not cleared in this routine, so
            ' repeated calls add up.
            If typ = 5 Then
                spot = Val(part0(I).SuppAct0)
                If spot > 0 Then
                    s = New String(saletoberead)
                    suppsalearay0(spot).salemonth0(0).cost += Val(Mid(s, 1, 12))
                    suppsalearay0(spot).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                    suppsalearay0(spot).salemonth0(0).sold += Val(Mid(s, 25, 12))
                    suppsalearay0(spot).salemonth0(0).soldQut += Val(Mid(s, 37, 12))
                    suppsalearay0(0).salemonth0(0 + rcnum).cost += Val(Mid(s, 1, 12))
                    suppsalearay0(0).salemonth0(0 + rcnum).SoldEx += Val(Mid(s, 13, 12))
                    suppsalearay0(0).salemonth0(0 + rcnum).sold += Val(Mid(s, 25, 12))
                    suppsalearay0(0).salemonth0(0 + rcnum).soldQut += Val(Mid(s, 37, 12))
                    For K = 1 To 12
                        suppsalearay0(spot).salemonth0(K).cost += Val(Mid(s, (1 + (48 * K)), 12))
                        suppsalearay0(spot).salemonth0(K).SoldEx += Val(Mid(s, (13 + (48 * K)), 12))
                        suppsalearay0(spot).salemonth0(K).sold += Val(Mid(s, (25 + (48 * K)), 12))
                        suppsalearay0(spot).salemonth0(K).soldQut += Val(Mid(s, (37 + (48 * K)), 12))
                    Next
                End If
            End If
            ' typ 6 is typ 2 without the selection test: every part's row is copied and added into
            ' row 0.
            If typ = 6 Then
                ReDim salearay0(I).salemonth0(12)
                s = New String(saletoberead)
                salearay0(I).salemonth0(0).cost = Val(Mid(s, 1, 12))
                salearay0(I).salemonth0(0).SoldEx = Val(Mid(s, 13, 12))
                salearay0(I).salemonth0(0).sold = Val(Mid(s, 25, 12))
                salearay0(I).salemonth0(0).soldQut = Val(Mid(s, 37, 12))

                salearay0(0).salemonth0(0).cost += Val(Mid(s, 1, 12))
                salearay0(0).salemonth0(0).SoldEx += Val(Mid(s, 13, 12))
                salearay0(0).salemonth0(0).sold += Val(Mid(s, 25, 12))
                salearay0(0).salemonth0(0).soldQut += Val(Mid(s, 37, 12))

                For H = 1 To 12
                    salearay0(I).salemonth0(H).cost = Val(Mid(s, (1 + (48 * H)), 12))
                    salearay0(I).salemonth0(H).SoldEx = Val(Mid(s, (13 + (48 * H)), 12))
                    salearay0(I).salemonth0(H).sold = Val(Mid(s, (25 + (48 * H)), 12))
                    salearay0(I).salemonth0(H).soldQut = Val(Mid(s, (37 + (48 * H)), 12))
                    salearay0(0).salemonth0(H).cost += Val(Mid(s, (1 + (48 * H)), 12))
                    salearay0(0).salemonth0(H).SoldEx += Val(Mid(s, (13 + (48 * H)), 12))
                    salearay0(0).salemonth0(H).sold += Val(Mid(s, (25 + (48 * H)), 12))
                    salearay0(0).salemonth0(H).soldQut += Val(Mid(s, (37 + (48 * H)), 12))
                Next
            End If
        Next
        readsale = Nothing     'close the streader
        Salesfile1.Close()
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then     'if file is locked the pause for 1 sec and try again
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        readsale = Nothing     'close the streader
        If Salesfile1 IsNot Nothing Then
            Salesfile1.Close() 'and file stream
        End If
        FileClose(2)
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Loads category records into cat0 (typ 2). A file with fewer than 150 records, partly filled
    ''' ones included, is rewritten with 150 defaults: catrec0 "001" to "150", name "XXX" padded to
    ''' 25, catgroup0 "2", catper0 "  0" and zero flags; cat0 then already holds them, so the
    ''' routine returns without reading. With 150 or more records each stored record is read.
    ''' </summary>
    Public Sub LOADcatFile(openname As String, ByRef endi As Integer, typ As Integer, ln As Integer)         ' open cat file types
        Dim erLoop As Integer = 0
        On Error GoTo errorok
        endi = 1                                                    'open file
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        If typ = 2 And endi < 150 Then      'catfile
            For I = 1 To 150
                ' Right keeps the last three characters, so 7 becomes "007" and 150 stays "150".
                cat0(I).catrec0 = Right("000" & Trim(Str(I)), 3)
                cat0(I).catnam0 = "XXX" & Space(22)
                cat0(I).catgroup0 = "2"     'set all groups to profit
                cat0(I).catper0 = "  0"
                cat0(I).Field10 = "   "
                cat0(I).Field20 = "   "
                cat0(I).Field30 = "   "
                cat0(I).Field40 = "   "
                cat0(I).tag0 = "0"
                cat0(I).defBank0 = "0"
                cat0(I).asktax0 = "0"
                cat0(I).askPersonal0 = "0"
                cat0(I).sparecat0 = Space(11)
                FilePut(1, cat0(I), I)
            Next
            FileClose(1)
            Exit Sub
        Else
            For I = 1 To endi
                If typ = 2 Then
                    FileGet(1, cat0(I), I)
                End If
            Next
        End If
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        MsgBox(openname & Str(I) & " Record could not be loaded " & Str(Err.Number) & Err.Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Finds the first build record whose part number is blank by reading each record from disk
    ''' into checkBuild0, or appends after the last, and writes Buildrec0 there with rcnum returned.
    ''' recBnum0 is the slot padded to 5, so 7 is stored as "7    ". A record beyond 200 is refused
    ''' with endi 0 and nothing written.
    ''' </summary>
    Public Sub Savenewbuild(openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ln As Integer)   ' save new build
        Dim erLoop As Integer = 0
        On Error GoTo errorok
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        rcnum = 0
        For I = 1 To endi
            FileGet(1, checkBuild0, I)
            If Trim(checkBuild0.partnum0) = "" Then
                rcnum = I
                Exit For
            End If
        Next
        If rcnum = 0 Then
            rcnum = endi + 1
            endi += 1
            If endi > 200 Then
                MsgBox("Build is FULL 200 only")
                FileClose(1)
                endi = 0
                Exit Sub
            End If
        End If
        Buildrec0.recBnum0 = rcnum.ToString.PadRight(5)
        FilePut(1, Buildrec0, rcnum)
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Save New Build Record could not be saved " & Str(Err.Number) & " - " & Err.Description)
    End Sub
    ''' <summary>
    ''' Loads a build list into PartBuild0, keeping only records that have a part number and packing
    ''' them from index 1 without gaps, while recBnum0 keeps each one's file position for writing
    ''' back. The stored part-file index at 92 links each item to part0, so part0 must be loaded
    ''' first. A missing or empty file returns endi 0 with 100 empty slots; otherwise there are 100
    ''' spare slots beyond the record count.
    ''' </summary>
    Public Sub Loadbuild(openname As String, ByRef endi As Integer, ln As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok 'open file      '  load build file to only 4 numbers string control not 50000
        If (System.IO.File.Exists(NetPath & openname) = False) Then
            endi = 0
            ReDim PartBuild0(endi + 100)
            Exit Sub
        End If
        FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0") : If endi = 0 Then
            FileClose(2)
            ReDim PartBuild0(endi + 100)
            Exit Sub
        Else : FileClose(2)
        End If
        endi = 1            'open file
        Dim Fileb As New System.IO.FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        Dim filePoint As Integer
        filePoint = Val(Fileb.Length / ln)
        Dim readF As New IO.StreamReader(Fileb)
        Dim ToBeReadb(ln) As Char
        ReDim PartBuild0(filePoint + 100)         'create array
        Dim cnt As Integer = 0
        For I = 1 To filePoint
            readF.ReadBlock(ToBeReadb, 0, (ln))
            ' Worked: if record 3 is blank, record 4 becomes PartBuild0(3) with recBnum0 "00004",
            ' and endi ends as the number of kept items rather than the file length.
            If Trim(Mid(New String(ToBeReadb), 6, 15)) <> "" Then
                cnt += 1
                PartBuild0(cnt).Partfilenum0 = Mid(New String(ToBeReadb), 92, 5)
                J = Val(PartBuild0(cnt).Partfilenum0)
                PartBuild0(cnt).recBnum0 = Trim(Format(I, "00000"))
                PartBuild0(cnt).partnum0 = Mid(New String(ToBeReadb), 6, 15)
                PartBuild0(cnt).catalogNum0 = Mid(New String(ToBeReadb), 21, 20)
                PartBuild0(cnt).partname0 = Mid(New String(ToBeReadb), 41, 45)
                PartBuild0(cnt).PartQty0 = Mid(New String(ToBeReadb), 86, 6)
                ' The comparison ignores case and spacing; a mismatch warns per item and prefixes
                ' the name with "*", while a match refreshes number, catalogue and name from part0
                ' so edits in the main part file show in the build.
                If UCase(Trim(PartBuild0(cnt).partnum0)) <> UCase(Trim(part0(J).partnum0)) Then
                    MsgBox(Trim(PartBuild0(cnt).partnum0) & " has been changed or deleled in the main file" & vbCr & "See Build items shown in red.", vbExclamation, " BUILD ITEM MISSING ")
                    PartBuild0(cnt).partname0 = "*" & PartBuild0(cnt).partname0
                Else
                    PartBuild0(cnt).partnum0 = part0(J).partnum0
                    PartBuild0(cnt).catalogNum0 = part0(J).catalogNum0
                    PartBuild0(cnt).partname0 = part0(J).partname0
                End If
            End If
        Next
        readF = Nothing     'close the streader
        endi = cnt
        Fileb.Close()         'and file stream
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        readF = Nothing
        If Fileb IsNot Nothing Then
            Fileb.Close()
        End If
        FileClose(2)

        MsgBox(openname & I & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Loads the customer/supplier file into custaray0 by streaming ln-character blocks and slicing
    ''' fields by position, with 500 spare slots. Record numbers come from file position, and an
    ''' empty name becomes "[ Blank ]". On both successful paths slot 1 is replaced in memory by a
    ''' fixed cash entry (number "00001", name "** Cash Supplier **", rate "C"): when the file is
    ''' empty endi becomes 1, and after a normal load record 1's stored contents are overwritten.
    ''' custrec0 is left holding that entry.
    ''' </summary>
    Public Sub Loadcust(openname As String, ByRef endi As Integer, ln As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok 'open file
        FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0") : If endi = 0 Then
            FileClose(2)
            ReDim custaray0(endi + 500)
            custrec0.custnum0 = Trim(Format(1, "00000"))
            custrec0.name0 = "** Cash Supplier **"
            custrec0.rate0 = "C"
            custaray0(1) = custrec0
            endi = 1
            Exit Sub
        Else : FileClose(2)
        End If
        endi = 1            'open file
        Dim Filec As New System.IO.FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        endi = Val(Filec.Length / ln)         '  load file to only 500 record string control not 50000
        Dim readF1 As New IO.StreamReader(Filec)
        Dim ToBeRead1(ln) As Char
        ReDim custaray0(endi + 500)
        Dim s As String
        For I = 1 To endi
            readF1.ReadBlock(ToBeRead1, 0, (ln))
            s = New String(ToBeRead1)
            custaray0(I).custnum0 = Trim(Format(I, "00000"))
            custaray0(I).name0 = Mid(s, 6, 40)
            If Trim(custaray0(I).name0) = "" Then
                custaray0(I).name0 = "[ Blank ]"
            End If
            custaray0(I).first0 = Mid(s, 46, 15)
            custaray0(I).contact0 = Mid(s, 61, 30)
            custaray0(I).add0 = Mid(s, 91, 50)
            custaray0(I).city0 = Mid(s, 141, 40)
            custaray0(I).post0 = Mid(s, 181, 8)
            custaray0(I).ph0 = Mid(s, 189, 14)
            custaray0(I).fax0 = Mid(s, 203, 14)
            custaray0(I).MOB0 = Mid(s, 217, 14)
            custaray0(I).term0 = Mid(s, 231, 2)
            custaray0(I).spare10 = Mid(s, 233, 16)
            custaray0(I).code0 = Mid(s, 249, 16)
            custaray0(I).pointYN0 = Mid(s, 265, 1)
            custaray0(I).pointBAL0 = Mid(s, 266, 14)
            custaray0(I).lastinv0 = Mid(s, 280, 6)
            custaray0(I).lastdate0 = Mid(s, 286, 10)
            custaray0(I).rate0 = Mid(s, 296, 1)
            custaray0(I).md0 = Mid(s, 297, 1)
            custaray0(I).credact0 = Mid(s, 298, 15)
            custaray0(I).taxnum0 = Mid(s, 313, 14)
            custaray0(I).serday0 = Mid(s, 327, 3)
            custaray0(I).email0 = Mid(s, 330, 48)
            custaray0(I).LINK0 = Mid(s, 378, 5)
            custaray0(I).add2Tag0 = Mid(s, 383, 1)
            custaray0(I).Dadd0 = Mid(s, 384, 50)
            custaray0(I).Dcity0 = Mid(s, 434, 40)
            custaray0(I).Dpost0 = Mid(s, 474, 8)
            custaray0(I).locktag0 = Mid(s, 482, 1)
            custaray0(I).doc0 = Mid(s, 483, 1)
            custaray0(I).ccat0 = Mid(s, 484, 3)
            custaray0(I).ActToPay0 = Mid(s, 487, 1)
            custaray0(I).actType0 = Mid(s, 488, 1)
            custaray0(I).spare0 = Mid(s, 489, 13)
            custaray0(I).employtag0 = Mid(s, 502, 1)
            custaray0(I).contactNum0 = Mid(s, 503, 1)
            ' chTag0 is reset to a space on each load instead of being read from position 504, so
            ' that column's stored value never reaches memory.
            custaray0(I).chTag0 = " "
            custaray0(I).nogstTag0 = Mid(s, 505, 1)
            custaray0(I).deActive0 = Mid(s, 506, 1)
            custaray0(I).CredLimit0 = Mid(s, 507, 6)
            custaray0(I).spare20 = Mid(s, 513, 16)
            custaray0(I).SMSF0 = Mid(s, 529, 1)
            custaray0(I).SupWAdd0 = Mid(s, 530, 45)
            custaray0(I).free0 = Mid(s, 575, 1)
        Next
        custrec0.custnum0 = Trim(Format(1, "00000"))
        custrec0.name0 = "** Cash Supplier **"
        custrec0.rate0 = "C"
        custaray0(1) = custrec0
        readF1 = Nothing     'close the streader
        Filec.Close()        'and file stream
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        readF1 = Nothing     'close the streader
        If Filec IsNot Nothing Then
            Filec.Close()        'and file stream
        End If
        FileClose(2)
        MsgBox(openname & I & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Busy-waits the calling thread, checking a Stopwatch in a tight loop without yielding, until
    ''' the whole-seconds part of Elapsed reaches sec1; the window does not repaint meanwhile. Each
    ''' lock retry above calls it with 1.
    ''' </summary>
    Public Sub timedelay(sec1 As Integer)
        Dim w As Stopwatch = New Stopwatch()
        w.Start()
        While w.Elapsed.Seconds < sec1
        End While        ' time delay if file is locked
    End Sub
    ''' <summary>
    ''' Sets the shared NetPath from pathnew after ensuring a trailing backslash, accepting it only
    ''' if catnames.fil exists there. When the probe fails NetPath is cleared and control falls into
    ''' ErrorOk, the same as for a runtime error: Reset closes every FileOpen file, No ends the
    ''' program at once, and Yes falls back to the current directory. Routines here build paths as
    ''' NetPath &amp; name, so NetPath must end in "\".
    ''' </summary>
    Public Sub LoadNetPath(pathnew As String)
        On Error GoTo ErrorOk
        pathnew = Trim(pathnew)
        ' "C:\pb" becomes "C:\pb\", and a path that already ends in a backslash is left alone.
        If Right(pathnew, 1) <> "\" Then
            pathnew = pathnew & "\"
        End If
        Dim fx As New System.IO.FileInfo(pathnew & "catnames.fil")   ' check for file in root files
        If fx.Exists = False Then
            NetPath = ""
        Else
            NetPath = pathnew
            If Trim(NetPath) = "" Then
                NetPath = CurDir() & "\"
            End If
            Exit Sub
        End If
ErrorOk:
        Reset()
        If MsgBox(NetPath & vbCr & "Files were not found or Network not found. " & vbCr & "Press YES to fix or change" & vbCr & "Press NO to exit", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal + MsgBoxStyle.YesNo, "Invalid Path or Network Path") <> MsgBoxResult.Yes Then
            End
        Else
            MsgBox("Network path has been set but not saved to the GarroNex Folder " & vbCr & CurDir() & vbCr & "PLEASE Check Company Setups.", MsgBoxStyle.Critical + MsgBoxStyle.SystemModal + MsgBoxStyle.Question)
            NetPath = CurDir() & "\"
        End If
    End Sub
    ''' <summary>
    ''' Walks every part record in file order, applies the edit chosen by typ to the records that
    ''' match, writes each one back, and shows progress in priceform.countbox. gpName limits the
    ''' edit to one group, compared with the record's group trimmed and upper-cased, so the caller
    ''' must pass it that way; " " means every group. fromNo and ToNo carry the old and new values,
    ''' opt picks a variant, and d2place sets rounding: 6 or 8 gives two decimals, others four, and
    ''' 8 also rounds prices through GetRoundUp5F.
    ''' </summary>
    Public Sub OptimisepartFile(openname As String, ByRef endi As Integer, typ As Integer, ln As Integer, fromNo As Decimal, ToNo As Decimal, opt As Integer, d2place As Integer, Optional gpName As String = " ", Optional toGpName As String = "")
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok                   ' use when remaking file or existing or new rec
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)     ' open file
        endi = Format(LOF(1) / ln, "0")
        If endi > 49 Then
            priceform.countbox.Text = "50"
        End If
        ' CNT is a shared counter; progress is posted on records 100, 200 and so on, or on each
        ' record when the file has fewer than 50, with DoEvents so the box repaints.
        CNT = 1
        Dim buy1 As Decimal
        Dim cost1 As Decimal
        Dim tax1 As Decimal
        Dim wholesale1 As Decimal
        Dim bulk1 As Decimal
        Dim trade1 As Decimal
        Dim retail1 As Decimal

        For H = 1 To endi
            FileGet(1, partrec0, H)
            If CNT = 100 Or endi < 50 Then
                priceform.countbox.Text = Str(H)
                Application.DoEvents()
                CNT = 0
            End If
            CNT += 1
            ' Rub and rub are one shared variable, since VB names ignore case; it is the Format
            ' pattern for each price written below.
            If d2place = 6 Or d2place = 8 Then
                Rub = "0.00"
            Else
                Rub = "0.0000"
            End If

            If typ = 0 Then 'Group rename
                If gpName = Trim(UCase(partrec0.groupNam0)) Then
                    partrec0.groupNam0 = toGpName
                    FilePut(1, partrec0, H)
                End If
            End If

            ' typ 1 changes the tax rate of records whose rate equals fromNo, or of all records
            ' when fromNo is -1. With opt 6 each price also has its tax part replaced: GetTaxF
            ' gives the tax now in the price, and the new tax is the price less that amount times
            ' ToNo/100, or cost times ToNo/100 when the record is flagged tax-before-markup. The
            ' new rate is stored cut or padded to 4, so 15 becomes "15  ".
            If typ = 1 Then      ' tax change'fromno-------toNo
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If Val(partrec0.tax0) = fromNo Or fromNo = -1 Then
                        If opt = 6 Then
                            tax1 = (GetTaxF(Val(partrec0.cost0), Val(partrec0.wholeSale0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)))
                            If Val(partrec0.TaxBeforMarkup0) = 0 Then
                                wholesale1 = ((Val(partrec0.wholeSale0) - tax1) * (ToNo / 100))
                            Else
                                wholesale1 = Val(partrec0.cost0) * (ToNo / 100)
                            End If
                            partrec0.wholeSale0 = Format(Val(partrec0.wholeSale0) - tax1 + wholesale1, rub)
                            tax1 = GetTaxF(Val(partrec0.cost0), Val(partrec0.Bulk0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                            If Val(partrec0.TaxBeforMarkup0) = 0 Then
                                bulk1 = ((Val(partrec0.Bulk0) - tax1) * (ToNo / 100))
                            Else
                                bulk1 = Val(partrec0.cost0) * (ToNo / 100)
                            End If
                            partrec0.Bulk0 = Format(Val(partrec0.Bulk0) - tax1 + bulk1, rub)
                            tax1 = GetTaxF(Val(partrec0.cost0), Val(partrec0.Trade0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                            If Val(partrec0.TaxBeforMarkup0) = 0 Then
                                trade1 = ((Val(partrec0.Trade0) - tax1) * (ToNo / 100))
                            Else
                                trade1 = Val(partrec0.cost0) * (ToNo / 100)
                            End If
                            partrec0.Trade0 = Format(Val(partrec0.Trade0) - tax1 + trade1, rub)
                            tax1 = GetTaxF(Val(partrec0.cost0), Val(partrec0.Retail0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                            If Val(partrec0.TaxBeforMarkup0) = 0 Then
                                retail1 = ((Val(partrec0.Retail0) - tax1) * (ToNo / 100))
                            Else
                                retail1 = Val(partrec0.cost0) * (ToNo / 100)
                            End If
                            partrec0.Retail0 = Format(Val(partrec0.Retail0) - tax1 + retail1, rub)
                        End If
                        partrec0.tax0 = Mid(Trim(Str(ToNo)) & "    ", 1, 4)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If

            ' typ 2 and 3 follow the same pattern for the category (3 characters) and supplier (5
            ' characters) fields, with fromNo -1 matching every record.
            If typ = 2 Then      ' category change
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If Val(partrec0.categoryNum0) = fromNo Or fromNo = -1 Then
                        partrec0.categoryNum0 = Mid(Trim(Str(ToNo)) & "   ", 1, 3)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            If typ = 3 Then      ' supplier
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If Val(partrec0.SuppAct0) = fromNo Or fromNo = -1 Then
                        partrec0.SuppAct0 = Mid(Trim(Str(ToNo)) & "     ", 1, 5)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            ' typ 4 clears temp-tagged parts whose stock plus on-order is below 1, typ 5 clears
            ' every temp-tagged part, and typ 6 clears any part with stock plus on-order below 1;
            ' clearpart acts on partrec0 before it is written back.
            If typ = 4 Then      ' active & tempTag
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If Val(partrec0.Stock0) + Val(partrec0.OnOrder0) < 1 And partrec0.TempTag0 = "1" Then
                        clearpart(partrec0)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            If typ = 5 Then      ' temptag
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If partrec0.TempTag0 = "1" Then
                        clearpart(partrec0)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            If typ = 6 Then         ' deactive change
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If Val(partrec0.Stock0) + Val(partrec0.OnOrder0) < 1 Then
                        clearpart(partrec0)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            ' typ 7 copies the roll-back set into the live prices for records whose RollBackCode0
            ' equals fromNo, then blanks the saved set and the code, so a second run finds nothing
            ' to restore; typ 16 is the matching save.
            If typ = 7 Then       ' costback
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If Val(partrec0.RollBackCode0) = fromNo Then
                        partrec0.buy0 = partrec0.buy20
                        partrec0.cost0 = partrec0.cost20
                        partrec0.Points0 = partrec0.RBPoints0
                        partrec0.wholeSale0 = partrec0.WholeSale20
                        partrec0.Bulk0 = partrec0.bulk20
                        partrec0.Trade0 = partrec0.Trade20
                        partrec0.Retail0 = partrec0.Retail20

                        partrec0.buy20 = Space(10)
                        partrec0.cost20 = Space(10)
                        partrec0.RBPoints0 = "0"
                        partrec0.WholeSale20 = Space(10)
                        partrec0.bulk20 = Space(10)
                        partrec0.Trade20 = Space(10)
                        partrec0.Retail20 = Space(10)
                        partrec0.RollBackCode0 = Space(3)
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            If typ = 8 Then        ' t n t b 4 m u
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    ' opt 0 turns tax-before-markup off and opt 1 turns it on; the two tests
                    ' cannot both fire for one record because each needs a different opt.
                    If partrec0.TaxBeforMarkup0 = "1" And opt = 0 Then
                        partrec0.TaxBeforMarkup0 = "0"
                        FilePut(1, partrec0, H)
                    End If
                    If partrec0.TaxBeforMarkup0 = "0" And opt = 1 Then
                        partrec0.TaxBeforMarkup0 = "1"
                        FilePut(1, partrec0, H)
                    End If
                End If
            End If
            ' typ 9 zeroes stock, back orders and on-order as the utilform check boxes choose;
            ' oldStock0 takes the old stock only when opt is 6 and stock is being cleared, and is
            ' set to zero otherwise.
            If typ = 9 Then          'reset stkes outstand and replace quts
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    If opt = 6 And utilform.stkCk.Checked = True Then
                        partrec0.oldStock0 = (partrec0.Stock0).PadRight(8)                  ' if transfering
                    Else : partrec0.oldStock0 = "       0"
                    End If
                    If utilform.stkCk.Checked = True Then
                        partrec0.Stock0 = "       0"
                    End If
                    If utilform.backorderCk.Checked = True Then
                        partrec0.backord0 = "     0"
                    End If
                    If utilform.OnorderCk.Checked = True Then
                        partrec0.OnOrder0 = "     0"
                    End If
                    FilePut(1, partrec0, H)
                End If
            End If

            ' typ 11 raises buy by fromNo percent and moves cost by the same absolute amount, then
            ' rebuilds each selling price from the new cost with the markup GetMarkupF measured
            ' before the change. Worked: buy 10, cost 12 and fromNo 10 give buy 11 and cost 13.
            ' With d2place 9 or above the selling prices are left unchanged. The part date is
            ' stamped as two-digit month, hyphen, two-digit year.
            If typ = 11 Then     ' cost increase
                If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                    buy1 = Val(partrec0.buy0)
                    cost1 = Val(partrec0.cost0)
                    wholesale1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.wholeSale0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                    bulk1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Bulk0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                    trade1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Trade0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                    retail1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Retail0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                    ' PadRight(10) restores the ten-character width of the price columns after
                    ' Format applies rub.
                    partrec0.buy0 = Format(Val(partrec0.buy0) + (Val(partrec0.buy0) * (fromNo / 100)), rub).PadRight(10)
                    partrec0.cost0 = Format(Val(partrec0.buy0) + (cost1 - buy1), rub).PadRight(10)

                    If d2place < 9 Then
                        partrec0.wholeSale0 = Format(GetSellF(Val(partrec0.cost0), wholesale1, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        If d2place = 8 Then
                            partrec0.wholeSale0 = GetRoundUp5F(Val(partrec0.wholeSale0))
                        End If
                        partrec0.Bulk0 = Format(GetSellF(Val(partrec0.cost0), bulk1, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        If d2place = 8 Then
                            partrec0.Bulk0 = GetRoundUp5F(Val(partrec0.Bulk0))
                        End If
                        partrec0.Trade0 = Format(GetSellF(Val(partrec0.cost0), trade1, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        If d2place = 8 Then
                            partrec0.Trade0 = GetRoundUp5F(Val(partrec0.Trade0))
                        End If
                        partrec0.Retail0 = Format(GetSellF(Val(partrec0.cost0), retail1, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        If d2place = 8 Then
                            partrec0.Retail0 = GetRoundUp5F(Val(partrec0.Retail0))
                        End If
                    End If
                    partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
                    FilePut(1, partrec0, H)
                End If
            End If

            ' For typ 12 to 16 the markup of all four prices is measured once from the record as
            ' read, so the tests below compare against the markup before any edit.
            If typ > 11 And typ < 17 Then  'increase or decrease margin %
                wholesale1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.wholeSale0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                bulk1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Bulk0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                trade1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Trade0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
                retail1 = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Retail0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
            End If

            ' typ 12 to 15 each adjust one price column for records whose current markup equals
            ' fromNo, or every record when fromNo is -10000. opt 0 adds ToNo to the markup and
            ' reprices from cost through GetSellF; any other opt raises the price itself by ToNo
            ' percent.
            If typ = 12 Then         'increase wholesale margin
                If (wholesale1 = fromNo) Or (fromNo = -10000) Then
                    If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                        ' A single-line If governs every colon-separated statement after Then, so
                        ' ToNo = 0 zeroes the markup, switches d2place to 6 and forces opt 0.
                        ' d2place and opt are parameters changed in place, so these values hold
                        ' for the remaining records too.
                        If ToNo = 0 Then wholesale1 = 0 : d2place = 6 : opt = 0
                        If opt = 0 Then
                            partrec0.wholeSale0 = Format(GetSellF(Val(partrec0.cost0), wholesale1 + ToNo, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        Else
                            partrec0.wholeSale0 = Format(Val(partrec0.wholeSale0) + (Val(partrec0.wholeSale0) * (ToNo / 100)), rub).PadRight(10)
                        End If
                        If d2place = 8 Then
                            partrec0.wholeSale0 = GetRoundUp5F(Val(partrec0.wholeSale0))
                        End If
                        partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
                    End If
                End If
            End If

            If typ = 13 Then         'increase bulk margin
                If (bulk1 = fromNo) Or (fromNo = -10000) Then
                    If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                        If ToNo = 0 Then bulk1 = 0 : d2place = 6 : opt = 0
                        If opt = 0 Then
                            partrec0.Bulk0 = Format(GetSellF(Val(partrec0.cost0), bulk1 + ToNo, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        Else
                            partrec0.Bulk0 = Format(Val(partrec0.Bulk0) + (Val(partrec0.Bulk0) * (ToNo / 100)), rub).PadRight(10)
                        End If
                        If d2place = 8 Then
                            partrec0.Bulk0 = GetRoundUp5F(Val(partrec0.Bulk0))
                        End If
                        partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
                    End If
                End If
            End If
            If typ = 14 Then         'increase trade margin
                If (trade1 = fromNo) Or (fromNo = -10000) Then
                    If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                        If ToNo = 0 Then trade1 = 0 : d2place = 6 : opt = 0
                        If opt = 0 Then
                            partrec0.Trade0 = Format(GetSellF(Val(partrec0.cost0), trade1 + ToNo, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        Else
                            partrec0.Trade0 = Format(Val(partrec0.Trade0) + (Val(partrec0.Trade0) * (ToNo / 100)), rub).PadRight(10)
                        End If
                        If d2place = 8 Then
                            partrec0.Trade0 = GetRoundUp5F(Val(partrec0.Trade0))
                        End If
                        partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
                    End If
                End If
            End If
            If typ = 15 Then         'increase retail margin
                If (retail1 = fromNo) Or (fromNo = -10000) Then
                    If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                        If ToNo = 0 Then retail1 = 0 : d2place = 6 : opt = 0
                        If opt = 0 Then
                            partrec0.Retail0 = Format(GetSellF(Val(partrec0.cost0), retail1 + ToNo, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), rub).PadRight(10)
                        Else
                            partrec0.Retail0 = Format(Val(partrec0.Retail0) + (Val(partrec0.Retail0) * (ToNo / 100)), rub).PadRight(10)
                        End If
                        If d2place = 8 Then
                            partrec0.Retail0 = GetRoundUp5F(Val(partrec0.Retail0))
                        End If
                        partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
                    End If
                End If
            End If

            ' typ 16 snapshots the live buy, cost, points and four prices into the roll-back set
            ' and tags the record with the shared rollBack code for typ 7 to restore.
            If typ = 16 Then         'put margins to 20 pricing for costback
                If (retail1 = fromNo) Or (fromNo = -10000) Then
                    If gpName = Trim(UCase(partrec0.groupNam0)) Or gpName = " " Then
                        partrec0.buy20 = partrec0.buy0
                        partrec0.cost20 = partrec0.cost0
                        partrec0.RBPoints0 = partrec0.Points0
                        partrec0.WholeSale20 = partrec0.wholeSale0
                        partrec0.bulk20 = partrec0.Bulk0
                        partrec0.Trade20 = partrec0.Trade0
                        partrec0.Retail20 = partrec0.Retail0
                        partrec0.RollBackCode0 = rollBack.Trim
                    End If
                End If
            End If
            ' Every record is written back on each pass, changed or not; typ 12 to 16 depend on
            ' this write because they never call FilePut themselves.
            FilePut(1, partrec0, H)
        Next
        FileClose(1)
        priceform.countbox.Text = endi.ToString
        MsgBox("Changes to the file have been Done", MsgBoxStyle.Information, "All Done")
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        MsgBox(openname & Str(H) & " Record could not be optimise " & Err.Description)
        endi = 0
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rewrites openname2 with one zeroed sales record for each record of openname1, whose count is
    ''' taken with a fixed 448-byte record length. Months 1 to 12 get four fields of "0" padded to
    ''' 12 characters; month 0 is not set by this loop. endi is ByVal, so the count does not reach
    ''' the caller.
    ''' </summary>
    Public Sub resetsalesFile(openname1 As String, openname2 As String, endi As Integer, typ As Integer, ln As Integer)
        '  for month file reset after sale year
        Dim erLoop As Integer
        erLoop = 0
        On Error GoTo errorok                   ' use when remaking file or existing or new rec
        FileOpen(2, NetPath & openname1, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, 448)     ' open file   this file does not change so don'echo open__ as new with out sales
        endi = Format(LOF(2) / 448, "0")
        FileClose(2)
        ReDim salefileRec0.salesmonth0(12)
        CNT = 1
        FileOpen(1, NetPath & openname2, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)       ' open file   this file does not change so don't open new with out sales
        If endi > 49 Then
            priceform.countbox.Text = "50"
        End If
        For I = 1 To endi
            For J = 1 To 12
                salefileRec0.salesmonth0(J).partcost0 = "0" & Space(11)
                salefileRec0.salesmonth0(J).partSoldEx0 = "0" & Space(11)
                salefileRec0.salesmonth0(J).partsold0 = "0" & Space(11)
                salefileRec0.salesmonth0(J).partsoldQut0 = "0" & Space(11)
            Next
            If CNT = 100 Or endi < 50 Then
                priceform.countbox.Text = I.ToString
                Application.DoEvents()
                CNT = 0
            End If
            CNT += 1
            FilePut(1, salefileRec0.salesmonth0, I)
        Next
        FileClose(1)
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname2 & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(1)
        MsgBox(openname2 & Str(I) & " Record could not be reset. " & Err.Description)
        endi = 0
        Exit Sub
    End Sub
    ''' <summary>
    ''' Reads the first row of a delimited text file, one character at a time, into fieldlist; DL is
    ''' the character code of the delimiter, 44 for a comma. The file must exist and be at least 100
    ''' bytes long. endi returns the number of the last field reached.
    ''' </summary>
    Public Sub Loadimportfields(openname As String, ByRef endi As Integer, fields As Integer, DL As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok 'open file

        Dim impfile As New System.IO.FileInfo(openname)
        If impfile.Exists = False Then
            MsgBox("No file was found at " & openname, MsgBoxStyle.Critical)
            Importform.noFileLabel.Visible = True
            Importform.FieldsBox.Text = "0"
            Exit Sub
        End If
        Importform.noFileLabel.Visible = False

        endi = 1            'open file
        Dim Filei As New System.IO.FileStream(openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        If Filei.Length < 100 Then
            MsgBox("File to small to do import", MsgBoxStyle.Critical)
            Filei.Close()        'and file stream
            endi = 0
            Exit Sub
        End If
        endi = Filei.Length            'open file

        Dim readF1 As New IO.StreamReader(Filei)
        ReDim fieldlist(fields + 2)
        ' charplace = 1 marks that the last character was a separator, so the next ordinary
        ' character moves to the next field. Worked: "a,b" puts "a" in field 1, the comma sets the
        ' mark, and "b" starts field 2. Two separators in a row add a space to the current field
        ' and advance, so an empty column still takes a slot.
        Dim ffplace As Integer = 1
        Dim charplace As Integer = 0
        Dim tobeRead(0), ch As Char
        For I = 1 To endi
            readF1.Read(tobeRead, 0, 1)
            ch = New String(tobeRead)
            If ch <> "" Then
                If ch = vbCr Or ch = vbLf Or ch = Chr(DL) Then
                    If charplace = 1 And ch = Chr(DL) Then
                        fieldlist(ffplace) = fieldlist(ffplace) & " "
                        ffplace += 1
                    End If
                    If ch = vbCr Or ch = vbLf Then
                        ' A line break marks the slot after the current field with "CR -"; the
                        ' loop stops once ffplace reaches fields.
                        fieldlist(ffplace + 1) = "CR -"
                    End If
                    If ffplace = fields Then Exit For
                    charplace = 1
                Else
                    If charplace = 1 Then
                        charplace = 0
                        ffplace += 1
                    End If
                    fieldlist(ffplace) = fieldlist(ffplace) & ch   ' this is the difference if adding data at the same time
                End If
            End If
        Next
        readF1 = Nothing     'close the streader
        endi = ffplace
        Filei.Close()        'and file stream
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else

                Resume
            End If
        End If
        readF1 = Nothing     'close the streader
        If Filei IsNot Nothing Then
            Filei.Close()        'and file stream
        End If

        MsgBox(openname & I & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Imports a delimited file row by row: each row's columns go into fielddata,
    ''' Importform.MakeImportrec builds partrec0 from them, and partrec0 is written as record rcnum
    ''' of openname2 (448-byte records on file number 3), while saveone typ 8 writes salefileRec0 as
    ''' record rcnum of the current and two previous years' sales files. H1 is the column holding
    ''' the part number; rows without one are skipped, and ten such rows in a row stop the import.
    ''' endi returns one past the last record written.
    ''' </summary>
    Public Sub Loadimportdata(openname As String, openname2 As String, ByRef endi As Integer, fields As Integer, DL As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok 'open file
        Dim impfile As New System.IO.FileInfo(openname)
        If impfile.Exists = False Then
            MsgBox("No file was found at " & openname, MsgBoxStyle.Critical)
            Exit Sub
        End If
        endi = 1            'open file
        Dim Filei As New System.IO.FileStream(openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        FileOpen(3, NetPath & openname2, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, 448)   ' make a copy of new
        If Filei.Length < 100 Then
            MsgBox("File to small to do import", MsgBoxStyle.Critical)
            Filei.Close()        'and file stream
            FileClose(3)
            endi = 0
            Exit Sub
        End If
        endi = Filei.Length            'open file
        Dim readF1 As New IO.StreamReader(Filei)
        ReDim fielddata(fields + 2)
        Dim rcnum As Integer = 1
        Dim ffplace As Integer = 1
        Dim charplace As Integer = 0
        Dim tobeRead(0), ch As Char
        ' A blank PartBox gives Val 0, so column 0 is tested for the part number.
        Dim H1 As Integer = Val(Importform.PartBox.Text)
        Dim H2 As Integer = 0
        For I = 1 To endi
            readF1.Read(tobeRead, 0, 1)
            ch = New String(tobeRead)
            If ch <> "" Then
                If ch = vbCr Or ch = vbLf Or ch = Chr(DL) Then
                    If charplace = 1 And ch = Chr(DL) Then
                        fielddata(ffplace) = fielddata(ffplace) & " "
                        ffplace += 1
                    End If
                    ' A row ends at a line break once a field has started, or when ffplace reaches
                    ' fields. After a row ffplace is 0, so the LF of a CR LF pair does not end a
                    ' second, empty row, and the next ordinary character moves to field 1.
                    If ffplace = fields Or (ch = vbCr And ffplace > 0) Or (ch = vbLf And ffplace > 0) Then
                        If Trim(UCase(Mid(Trim(fielddata(H1)).PadRight(15), 1, 15))) <> "" Then
                            Importform.MakeImportrec(rcnum)
                            FilePut(3, partrec0, rcnum)
                            Dim saveendi As Integer = 0
                            saveone(FILENAME & taxyear & ".Pbs", saveendi, rcnum, 8, saleLn)       ' save new sales file for import
                            saveendi = 0
                            saveone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", saveendi, rcnum, 8, saleLn)
                            saveendi = 0
                            saveone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", saveendi, rcnum, 8, saleLn)
                            rcnum += 1
                            ' H2 counts consecutive rows without a part number; a row that is
                            ' written resets it.
                            H2 = 0
                        Else
                            H2 += 1
                            If H2 = 10 Then
                                MsgBox("More than 10 items did not have a Part number/Barcode so import was at the end of file and STOPPED ")
                                Exit For
                            End If
                        End If
                        ' fielddata is recreated empty for the next row because fields are built
                        ' by appending characters.
                        ReDim fielddata(fields + 2)
                        ffplace = 0
                    End If
                    charplace = 1
                Else
                    If charplace = 1 Then
                        charplace = 0
                        ffplace += 1
                    End If
                    ' Double quote characters are dropped from field text.
                    If ch <> """" Then
                        fielddata(ffplace) = fielddata(ffplace) & ch   ' this is the difference if adding data at the same time
                    End If
                End If
            End If
        Next
        ' A last row with no line break after it is still pending here.
        If ffplace > 0 And Trim(UCase(Mid(Trim(fielddata(H1)).PadRight(15), 1, 15))) <> "" Then
            Importform.MakeImportrec(rcnum)
            FilePut(3, partrec0, rcnum)
            Dim lastendi As Integer = 0
            saveone(FILENAME & taxyear & ".Pbs", lastendi, rcnum, 8, saleLn)
            lastendi = 0
            saveone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", lastendi, rcnum, 8, saleLn)
            lastendi = 0
            saveone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", lastendi, rcnum, 8, saleLn)
            rcnum += 1
        End If
        readF1 = Nothing     'close the streader
        FileClose(3)
        endi = rcnum
        Filei.Close()        'and file stream
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        readF1 = Nothing     'close the streader
        If Filei IsNot Nothing Then
            Filei.Close()        'and file stream
        End If
        FileClose(3)
        MsgBox(openname & I & " Record could not be loaded " & Err.Description)
        endi = 0
    End Sub

    ''' <summary>
    ''' Loads 164 hot-key records into hotkey0, sized 165 with index 0 not touched here. A new or
    ''' empty file is seeded with defaults: captions "1" to "160" for keys 1 to 160 and "Menu 1" to
    ''' "Menu 4" for 161 to 164, find flags "1" and ask flags "0". A non-empty file is read for 164
    ''' records whatever its length. endi is ByVal, so the count stays local.
    ''' </summary>
    Public Sub Loadhotkeys(openname As String, endi As Integer, ln As Integer)
        Dim erLoop As Integer = 0
        On Error GoTo errorok 'open file
        ReDim hotkey0(165)
        FileOpen(2, NetPath & openname, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, ln)              'create relert file also
        endi = Format(LOF(2) / ln, "0")
        If endi = 0 Then
            For I = 1 To 164
                hotkey0(I).AskQut0 = "0"
                hotkey0(I).AskPrice0 = "0"
                hotkey0(I).AskDis0 = "0"
                hotkey0(I).findpartnum0 = "1"
                hotkey0(I).findpartdes0 = "1"
                hotkey0(I).findpartcatalog0 = "1"
                hotkey0(I).findpartgroup0 = "1"
                hotkey0(I).findpartnote0 = "1"
                hotkey0(I).finddata0 = " "
                If I > 160 Then
                    hotkey0(I).caption0 = "Menu " & (I - 160).ToString
                Else
                    hotkey0(I).caption0 = I.ToString
                End If
                hotkey0(I).color0 = "1"
                hotkey0(I).hotmode0 = "1"
                hotkey0(I).fullList0 = "0"
                hotkey0(I).exstend0 = "0"
                hotkey0(I).Precode0 = "0"
                FilePut(2, hotkey0(I), I)
            Next
            FileClose(2)
        Else
            For I = 1 To 164
                FileGet(2, hotkey0(I), I)
            Next
            FileClose(2)
        End If
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File Locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        FileClose(2)
        MsgBox(openname & " = " & Str(I) & " Record could not be loaded " & Err.Description & " LOAD hot keys")
        endi = 0
    End Sub
    ''' <summary>
    ''' Parses a delimited export into the shared two-dimensional data array, up to 5000 rows by
    ''' fields columns with row 0 unused, one character at a time with the separator handling of
    ''' Loadimportfields, but storing columns from index 0. dataendi returns the row count. Worked:
    ''' "A,B" then CR LF gives data(1,0) "A" and data(1,1) "B"; the CR starts row 2, which stays
    ''' empty, so dataendi falls back to 1 at the end.
    ''' </summary>
    Public Sub LoadPDAdata(openname As String, ByRef dataendi As Integer, fields As Integer, DL As Integer)
        '  load pdas  file export with additional data total load to 5000 recs
        On Error GoTo errorok
        ' data is cleared before the existence check, so a missing file leaves it empty.
        ReDim data(5000, fields)
        Dim erLoop As Integer = 0
        Dim pdafile As New System.IO.FileInfo(openname)
        If pdafile.Exists = False Then
            MsgBox("No file was found at " & openname, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim pdafilepoint As Integer = 1
        Dim Select_File As New System.IO.FileStream(openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        If Select_File.Length < 15 Then            'open file
            MsgBox("File to small to do import", MsgBoxStyle.Critical)
            Select_File.Close()        'and file stream
            pdafilepoint = 0
            Exit Sub
        End If
        pdafilepoint = Select_File.Length
        Dim readP1 As New IO.StreamReader(Select_File)
        dataendi = 1
        Dim I As Integer = 0, tobeRead(0) As Char, ch As Char
        Dim ffplace As Integer = 1, charplace As Integer = 0
        For I = 1 To pdafilepoint
            readP1.Read(tobeRead, 0, 1)
            ch = New String(tobeRead)
            If ch <> "" Then
                If ch = vbCr Or ch = vbLf Or ch = Chr(DL) Then
                    If charplace = 1 And ch = Chr(DL) Then
                        data(dataendi, ffplace) = data(dataendi, ffplace) & " "
                        ffplace += 1
                    End If
                    If ffplace = fields Or (ch = vbCr And ffplace > 0) Or (ch = vbLf And ffplace > 0) Then
                        dataendi += 1
                        ffplace = 0
                    End If
                    charplace = 1
                Else
                    If charplace = 1 Then
                        charplace = 0
                        ffplace += 1
                    End If
                    ' ffplace counts from 1 while columns start at 0, hence ffplace - 1.
                    data(dataendi, ffplace - 1) = data(dataendi, ffplace - 1) & ch   ' this is the difference if adding data at the same time
                End If
            End If
        Next
        ' A file ending in a line break leaves an empty last row whose first column is still
        ' Nothing, so that row is not counted.
        If data(dataendi, 0) = Nothing Then               ' end of file CR blank
            dataendi -= 1
        End If
        readP1 = Nothing
        Select_File.Close()
        Exit Sub
errorok:
        If Err.Number = 70 Or Err.Number = 75 Then
            timedelay(1)
            erLoop += 1
            If erLoop = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal + MsgBoxStyle.OkCancel + MsgBoxStyle.ApplicationModal, "File locked") = MsgBoxResult.Retry Then
                    erLoop = 0
                    Resume
                End If
            Else
                Resume
            End If
        End If
        readP1 = Nothing
        If Select_File IsNot Nothing Then
            Select_File.Close()        'and file stream
        End If
        MsgBox(openname & Str(I) & " Record could not be loaded " & Err.Description)
        pdafilepoint = 0
    End Sub
    ''' <summary>
    ''' Keeps letters A to Z, digits, spaces and hyphens, tested case-insensitively but kept in
    ''' their original case, and turns every other character into a space, so the output has the
    ''' input's length: "Ab#1" becomes "Ab 1".
    ''' </summary>
    Public Function ascClean(rubtext As String) As String
        Dim max As Integer
        ascClean = ""               ' put one result with all numbers pricebook alphabet
        max = Len(rubtext)              ' this clears out all rubbish from transfer from xl etc
        For I = 1 To max
            If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ 0123456789-", UCase(Mid(rubtext, I, 1))) > 0 Then
                ascClean = ascClean & Mid(rubtext, I, 1)
            Else : ascClean = ascClean & " "
            End If
        Next
    End Function
    ''' <summary>
    ''' Builds an 18-point font from letterhead record HEAD0(rcnum): a blank name becomes Times New
    ''' Roman and is written back into the record, the bold flag picks the base style, and italic
    ''' and underline are each added by creating a new font from the previous one with the flag
    ''' OR-ed into its style, so all set flags combine. Errors are ignored, and a failed step leaves
    ''' tempf as it was.
    ''' </summary>
    Private Function GetFontFromRecordf(ByVal rcnum As Integer) As System.Drawing.Font
        ' take the name, bold and italic tags in the record and make a font
        ' REALLY convolutied for good reason so the things work right
        On Error Resume Next
        If Trim(HEAD0(rcnum).fontname0).Equals("") Then     ' check font
            HEAD0(rcnum).fontname0 = Trim("Times New Roman")
        End If
        Dim tempf As System.Drawing.Font
        If HEAD0(rcnum).boldtype0.Equals("1") Then      ' check bold
            tempf = New System.Drawing.Font(Trim(HEAD0(rcnum).fontname0), 18, System.Drawing.FontStyle.Bold)
        Else
            tempf = New System.Drawing.Font(Trim(HEAD0(rcnum).fontname0), 18, System.Drawing.FontStyle.Regular)
        End If
        If HEAD0(rcnum).ittype0.Equals("1") Then           ' check italic
            tempf = New System.Drawing.Font(tempf, tempf.Style Or System.Drawing.FontStyle.Italic)
        End If
        If HEAD0(rcnum).underline0.Equals("1") Then           ' check underline
            tempf = New System.Drawing.Font(tempf, tempf.Style Or System.Drawing.FontStyle.Underline)
        End If
        Return tempf        ' actual returned data
    End Function
    ''' <summary>
    ''' Loads this computer's letterhead, creating it on first use: when lhead-&lt;computer&gt;.fil
    ''' is missing it copies lhead1.fil and the lheadpic bitmap and JPEG to per-computer names and
    ''' saves letterheadnum0 "1" in this computer's pinSetup record 1. Records 1 to 18 are then read
    ''' into HEAD0 through loadone typ 5 with 192-byte records; record 1 gives the business name
    ''' label and its font, and record 17 names the logo file under NetPath. Errors are ignored, so
    ''' one missing source file does not stop the remaining steps.
    ''' </summary>
    Public Sub LOADHEAD()             ' loads letterhead file and building code for some
        On Error Resume Next        'new  2  3 ==   welcome 4 ok 5 late 6 quote 7 order 8 invoice 9 statment 10 GREETING   'need 8 9 10
        'New 11 old debtors salesman 12 maillist 13 approval 14 recall
        'new  Btext text  header xx  header2    logo   8 + lines   8+lines  21 words of terms 
        ' for pdf 28 Bnum 29  date 30 file ph 31 fax 32 name 33 address 34 suburb 35 post 36 user 37 user saturation 38 custname
        ' 39 price base  40 inv num  41 order num   42 pq num  43 oq  44 greeting   
        ' load by line to take account of font changes
        ' text = Biztext            header = Bheadtext
        ' header2 = B2headtext     logo = BLOGO       text =Fname    header = surname     header2 = city
        ' HEAD0(x).textdata0 = Text              
        ' works for s lack of any better way of doing. 0n and FILES for different locations and composite locations limited rtd font called loadetter in messages
        Dim erLoop1 As Integer = 0
        Dim pin As New System.IO.FileInfo(NetPath & "lhead" & "-" & computer & ".fil")
        If pin.Exists = False Then
            Dim dd As Integer = 0
            Dim pj As Integer = 1
            ' pinSetup0 is loaded first so that only letterheadnum0 changes and the other setup
            ' fields survive the save below.
            loadone("pinSetup" & computer & ".fil", dd, pj, 26, pinsetupln)
            pinSetup0.letterheadnum0 = "1"
            My.Computer.FileSystem.CopyFile(NetPath & "lhead" & "1" & ".fil", NetPath & "lhead" & "-" & computer & ".fil")
            My.Computer.FileSystem.CopyFile(NetPath & "lheadpic.bmp", NetPath & "lheadpic" & "-" & computer & ".bmp")
            My.Computer.FileSystem.CopyFile(NetPath & "lheadpic.jpg", NetPath & "lheadpic" & "-" & computer & ".jpg")
            pin = Nothing
            Dim dd1 As Integer = 0
            Dim pj1 As Integer = 1
            saveone("pinSetup" & computer & ".fil", dd1, pj1, 26, pinsetupln)  ' saves each time so reload
        End If
        For I = 1 To 18
            loadone("lhead" & "-" & computer & ".fil", 18, I, 5, 192)        ' load letter head file  new fields added
        Next
        On Error Resume Next        ' for testing area to check file
        priceform.biznamelabel.Font = GetFontFromRecordf(1)
        priceform.biznamelabel.Text = Trim(HEAD0(1).textdata0)
        ' A missing logo file clears the stored name in memory and falls back to the white bitmap
        ' resource.
        If System.IO.File.Exists(NetPath & Trim(HEAD0(17).textdata0)) Then
            LogoImage = New Bitmap(NetPath & Trim(HEAD0(17).textdata0))
        Else
            HEAD0(17).textdata0 = ""
            LogoImage = New Bitmap(My.Resources.white)
        End If
    End Sub
End Module
End Namespace
