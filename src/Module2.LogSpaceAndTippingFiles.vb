' Loads and saves the tipping and backing tables as CSV files under strDir, and keeps the trace
' log card from filling up. OpenTip opens a table file, skips its header lines and decides whether
' the file must be rewritten. The read routines then call ParseLine or ParseBLine once per row, in
' the same nested block order that the write routines use to emit rows through OpenTipW and
' RowWrite. Any row that is recalculated, or any format mismatch, sets dwTFileWrite, and the read
' routine then writes the file back. After each write, SumsFileSave persists the checksum taken
' from usCSum on the last read.
Option Strict Off
Option Explicit On
Partial Module Module2

    ''' <summary>
    ''' Each slew block has 36 rows, with indexes 0 to 35. The parsers expect the Slew value divided
    ''' by 10, rounded, to equal the row index, so each row steps by 10 in Slew, up to 350.
    ''' </summary>
    Public Const MAXSLEWIDX As Integer = 35

    Public Sub CheckLogSpace(Optional Show As Integer = 0)

        Dim StorageCard As String
        Dim FreeBytesAvailable As ULong
        Dim TotBytes As ULong
        Dim TotFreeBytes As ULong
        Dim result As Integer
        Dim files() As String

        ' Card checks run only when tracing is on and not under emulation. A message is shown only
        ' when Show is exactly 1. Otherwise only the log icon changes.
        If dwTraceEn = 0 Then Exit Sub
        If dwEmulation = 1 Then Exit Sub

        If dwBoard = 2 Then
            StorageCard = "\SDMemory"
        Else
            StorageCard = "\Storage Card"
        End If

        If IO.Directory.Exists(StorageCard) = False Then
            If Show = 1 Then
                frmMsg.Show(Messages.dsNocard, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
            SetLogIcon(5)
            Exit Sub
        End If
        If dwLogIcon = 5 Then SetLogIcon(2)
        ' GetDiskFreeSpaceEx returns nonzero on success. On failure, the free-space checks are
        ' skipped, but the file-count checks below still run.
        result = GetDiskFreeSpaceEx(StorageCard, FreeBytesAvailable, TotBytes, TotFreeBytes)

        If result > 0 Then
            ' At most one file is removed per call: the first name after an ordinal sort. For
            ' example, with 5 MB free, one file is deleted, and then the 100 MB test below still
            ' fires, so the icon ends at 4. On an empty directory, files(0) throws, and the Catch
            ' sets icon 5. The 100 MB test then resets it to 4.
            If FreeBytesAvailable < 10000000 Then ' 10 MB left get rid of file
                Try
                    files = IO.Directory.GetFiles(StorageCard)
                    Array.Sort(files)
                    IO.File.Delete(files(0))
                    If Show = 1 Then
                        frmMsg.Show(Messages.dsLogfileRemoved, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                    End If
                Catch
                    If Show = 1 Then
                        frmMsg.Show(Messages.dsNotraces, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                    End If
                    SetLogIcon(5)
                End Try
            End If
            If FreeBytesAvailable < 100000000 Then ' 100 MB left 
                If Show = 1 Then
                    frmMsg.Show(Messages.dsSDFilling, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                End If
                SetLogIcon(4)
            End If
        End If
        ' The file count is taken before any deletion. With 411 files, one is removed, and the
        ' count of 411 also passes the test for more than 400, so both messages can appear. An
        ' empty directory gives a count of 0 and raises no error.
        Try
            files = IO.Directory.GetFiles(StorageCard)
            result = files.GetLength(0)
            If result > 410 Then
                Array.Sort(files)
                IO.File.Delete(files(0))
                If Show = 1 Then
                    frmMsg.Show(Messages.dsLogfileRemoved, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                End If
            End If
            If result > 400 Then
                If Show = 1 Then
                    frmMsg.Show(Messages.dsSDFilling, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                End If
                SetLogIcon(4)
            End If
        Catch
            If Show = 1 Then
                frmMsg.Show(Messages.dsNotraces, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
            End If
            SetLogIcon(5)
        End Try
    End Sub

    ''' <summary>
    ''' FileName is taken relative to strDir. A missing file only produces a message, and any
    ''' exception from Delete reaches the caller.
    ''' </summary>
    Public Sub DelFile(ByVal FileName As String)
        Dim tfnm As String
        tfnm = strDir
        tfnm = tfnm & "\" & FileName
        If IO.File.Exists(tfnm) = False Then
            frmMsg.Show(Messages.dsNofile + " " + Messages.dsToDel + tfnm, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        Else
            IO.File.Delete(tfnm)
            frmMsg.Show(tfnm + " " + Messages.dsFileDel, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
        End If
    End Sub

    ''' <summary>
    ''' Steps like ParseCSV, but searches from p rather than p - 1, and either a comma or a tab ends
    ''' a field. Past the end of the line it returns "" and does not flag a rewrite.
    ''' </summary>
    Public Function ParseTab(ByRef sr As String, ByRef p As Integer) As String

        ' ind is Static, but it is reassigned before every use, so the value it keeps between
        ' calls has no effect.
        Static ind As Integer
        Dim ch() As Char

        Try
            ch = {",", vbTab}
            ind = sr.IndexOfAny(ch, p)
        Catch
            Return ""
        End Try
        ' With "12<tab>3" and p=1, the tab is at index 2. Mid returns "12", and p becomes 4, the
        ' 1-based start of "3".
        If ind = -1 Then
            ParseTab = Mid(sr, p)
            p = ind
        Else
            ParseTab = Mid(sr, p, ind - p + 1)
            p = ind + 2
        End If
    End Function

    ''' <summary>
    ''' p is a 1-based position as used by Mid, so the 0-based search starts at p - 1. For "12,3.5"
    ''' with p=1, the comma is found at 2, "12" is returned and p becomes 4. The next call returns
    ''' "3.5" and sets p to -1. An empty field, as in "12,,3.5", returns "". A further call makes
    ''' IndexOf throw, so every field past the end of the line reads "0" and marks the file for
    ''' rewrite.
    ''' </summary>
    Public Function ParseCSV(ByRef sr As String, ByRef p As Integer) As String

        Static ind As Integer
        Try
            ' A comma at 0-based index ind ends the field. The field therefore covers 1-based
            ' positions p through ind, which is ind - p + 1 characters. p then moves past the
            ' comma to ind + 2.
            ind = sr.IndexOf(",", p - 1)
        Catch
            dwTFileWrite = 1
            Return "0"
        End Try
        If ind = -1 Then
            ParseCSV = Mid(sr, p)
            p = ind
        Else
            ParseCSV = Mid(sr, p, ind - p + 1)
            p = ind + 2
        End If
    End Function

    ''' <summary>
    ''' Each numeric field of the row is passed to CRC16 in a fixed order. Dated is not passed, so a
    ''' change to the date column alone does not reach CRC16.
    ''' </summary>
    Public Sub CrcRw(ByRef Rw As TippingCS)
        With Rw
            CRC16(.TypedLoad)
            CRC16(.Stub)
            CRC16(.Fore)
            CRC16(.Dipper)
            CRC16(.Slew)
            CRC16(.Cant)
            CRC16(.Grad)
            CRC16(.PLtd)
            CRC16(.x)
            CRC16(.z)
            CRC16(.r)
            CRC16(.CWt)
            CRC16(.Extn)
        End With
    End Sub

    ''' <summary>
    ''' Reads one line through getstr and fills Rw. The line has eight fixed columns, then optional
    ''' z/x/r columns depending on dblTipFormat, then Dated, then CWt and Extn when the options
    ''' enable them. SlewIdx -1 turns off the row-position check.
    ''' </summary>
    Public Sub ParseLine(ByRef Rw As TippingCS, tfilename As String, _
    SlewIdx As Integer)

        Dim s1 As String
        Dim sl As String
        Dim p As Integer

        s1 = getstr()  ' real read hopefully
        sl = s1
        p = 1

        With Rw
            .TypedLoad = Val(ParseCSV(sl, p))
            .Stub = Val(ParseCSV(sl, p))
            .Fore = Val(ParseCSV(sl, p))
            .Dipper = Val(ParseCSV(sl, p))
            .Slew = Val(ParseCSV(sl, p))
            .Cant = Val(ParseCSV(sl, p))
            .Grad = Val(ParseCSV(sl, p))
            .PLtd = Val(ParseCSV(sl, p))
            .x = 0
            .z = 0
            .r = 0

            ' Format 1.0 files carry z and x but not r, so the tip is recalculated and the file is
            ' flagged for rewrite in the 1.1 layout. Format 0 files have no z, x or r columns at
            ' all, so Dated directly follows PLtd.
            If dblTipFormat = 1.0 Then
                .z = Val(ParseCSV(sl, p))
                .x = Val(ParseCSV(sl, p))
                updates.CalculateTip(Rw)
                dwTFileWrite = 1
            ElseIf dblTipFormat = 1.1 Then
                .z = Val(ParseCSV(sl, p))
                .x = Val(ParseCSV(sl, p))
                .r = Val(ParseCSV(sl, p))
            End If
            .Dated = ParseCSV(sl, p)
            ' When the line ends before CWt and Extn, ParseCSV returns "0" for each and flags a
            ' rewrite. Both fields then read as zero.
            If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then
                .CWt = 0
                .Extn = 0
                Try
                    .CWt = Val(ParseCSV(sl, p))
                    .Extn = Val(ParseCSV(sl, p))
                Catch
                    frmMsg.Show(tfilename + " missing CWt,Extn data", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                End Try
            Else
                ' With dwCwtOpt 2, the file has no CWt or Extn columns. CWt is derived instead: it
                ' is zero for files whose name starts with TIPPING, otherwise dblXcw - dblXcwExt.
                If dwCwtOpt = 2 Then
                    .Extn = 0
                    If tfilename.StartsWith("TIPPING") Then
                        .CWt = 0
                    Else
                        .CWt = dblXcw - dblXcwExt
                    End If
                Else
                    ' p is not -1 when columns remain after Dated. Dated is then replaced by the
                    ' text after the line's last comma, so the last column is the date.
                    ' LastIndexOf is 0-based, so +2 gives the 1-based start after that comma. For
                    ' "...,5,A,B", Dated becomes "B".
                    If p <> -1 Then
                        p = sl.LastIndexOf(",") + 2
                        .Dated = Mid(s1, p)
                    End If
                End If
            End If
            ' A 1.1 row with a load but r equal to 0 has never had its tip calculated. The tip is
            ' computed here and the file is marked for rewrite.
            If dblTipFormat = 1.1 Then
                If .TypedLoad <> 0 Then
                    If .r = 0 Then
                        updates.CalculateTip(Rw)
                        dwTFileWrite = 1
                    End If
                End If
            End If
            If SlewIdx <> -1 Then
                ' Only rows with a nonzero load are checked. For example, Slew 250 gives 25, which
                ' matches index 25. Math.Round uses banker's rounding, so 245 gives 24, not 25.
                ' dwLineNo names the line in the message, and no message is shown while Crash is
                ' nonzero.
                If (.TypedLoad) <> 0 And Math.Round(.Slew / 10) <> SlewIdx Then
                    If Crash = 0 Then
                        frmMsg.Show(tfilename & " error at line " & dwLineNo, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                    End If
                End If
            End If
            ' Format 0 files, or a forced recalculation through dwTFileCalc, recompute every row
            ' that has a load and flag the file for rewrite.
            If dblTipFormat = 0 Or dwTFileCalc = 1 Then
                If .TypedLoad <> 0 Then
                    updates.CalculateTip(Rw)
                    dwTFileWrite = 1
                End If
            End If
        End With
        CrcRw(Rw)
    End Sub
    ''' <summary>
    ''' Parses a backing row. It has fixed columns up to Dated, then optional CWt and Extn. The
    ''' fields are assigned from strings, which works because Option Strict is Off.
    ''' </summary>
    Public Sub ParseBLine(ByRef BRw As BackingCS, tfilename As String, _
    SlewIdx As Integer)
        Dim s1 As String
        Dim sl As String
        Dim p As Integer

        s1 = getstr()
        sl = s1

        p = 1
        With BRw
            .Load = ParseCSV(sl, p)
            .Stub = ParseCSV(sl, p)
            .Fore = ParseCSV(sl, p)
            .Dipper = ParseCSV(sl, p)
            .Slew = ParseCSV(sl, p)
            .Cant = ParseCSV(sl, p)
            .Grad = ParseCSV(sl, p)
            .r = ParseCSV(sl, p)
            .Dated = ParseCSV(sl, p)
            .CWt = 0
            .Extn = 0
            If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then
                Try
                    .CWt = ParseCSV(sl, p)
                    .Extn = ParseCSV(sl, p)
                Catch
                    frmMsg.Show(tfilename + " missing CWt,Extn data", MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                End Try
            End If
            ' A row with any geometry but r still 0 is copied into the shared WkRw with PLtd 0.
            ' CalculateTip is run on it, and its dblRall result is stored as r, which flags the
            ' file for rewrite.
            If .Load + .Stub + .Fore + .Dipper <> 0 Then
                If .r = 0 Then
                    WkRw.TypedLoad = .Load
                    WkRw.Stub = .Stub
                    WkRw.Fore = .Fore
                    WkRw.Dipper = .Dipper
                    WkRw.Slew = .Slew
                    WkRw.Cant = .Cant
                    WkRw.Grad = .Grad
                    WkRw.PLtd = 0
                    WkRw.CWt = .CWt
                    WkRw.Extn = .Extn
                    updates.CalculateTip(WkRw)
                    .r = dblRall
                    dwTFileWrite = 1
                End If
            End If
            ' Unlike ParseLine, this check applies to every row, whatever its load, and it cannot
            ' be switched off with -1.
            If Math.Round(.Slew / 10) <> SlewIdx Then
                If Crash = 0 Then
                    frmMsg.Show(tfilename & " error at line " & dwLineNo, MsgBoxStyle.OkOnly, 10000, "Ok", "Cancel")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns 0 when the file is absent, leaving no stream open. Otherwise it returns 1 with
    ''' OurFileStreamRead positioned at the first data row. It also resets usCSum and dwTFileWrite
    ''' for the read that follows.
    ''' </summary>
    Public Function OpenTip(ByRef tipfile As String, _
                            ByRef FormatRd As Double, FormatRqd As Double) As Integer
        Dim s1 As String
        usCSum = 0
        dwTFileWrite = 0
        tipfilepath = strDir
        tipfilepath = tipfilepath + "\" + tipfile
        If System.IO.File.Exists(tipfilepath) = False Then
            Return 0
        Else
            OurFileStreamRead = System.IO.File.OpenText(tipfilepath)
            dwLineNo = 1
            s1 = getstr()
            ' s1 has to be read for both versions 1.0 and above
            Try
                ' Val reads the leading number, so "1.1   ' strFormatVersion" gives 1.1. A value
                ' outside the range above 0 up to 99 is treated as format 0, meaning a file with
                ' no version line.
                FormatRd = Val(s1)
            Catch
                FormatRd = 0
            End Try
            If FormatRd <= 0 Or FormatRd > 99 Then
                FormatRd = 0
            End If
            ' Reopening rewinds the stream and resets dwLineNo. A format 0 file is then read from
            ' its first line as data.
            OurFileStreamRead.Close()
            OurFileStreamRead = System.IO.File.OpenText(tipfilepath)
            dwLineNo = 1
            If FormatRd <> 0 Then
                ' After the version line, three more lines are skipped, matching the make, model
                ' and serial lines that OpenTipW writes. A version other than FormatRqd, such as
                ' 1.0 when 1.1 is required, flags the file for rewrite in the current layout.
                getstr()
                If FormatRd <> FormatRqd Then
                    dwTFileWrite = 1
                End If
                s1 = getstr()
                s1 = getstr()
                s1 = getstr()
            Else
                dwTFileWrite = 1

            End If
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Rows must be read in exactly the order TippingFileWrite1W writes them: 2 lock states × 4
    ''' cant values × 2 gradients × 36 slews, which is 576 rail rows; then 2 × 36, which is 72 road
    ''' rows; then the stabiliser section.
    ''' </summary>
    Public Sub TippingFileRead1W(tipfile As String)
        Dim Tidx As Integer
        Dim Lidx As Integer
        Dim Sidx As Integer
        Dim Rw As TippingCS
        Dim Idx As Integer

        If OpenTip(tipfile, dblTipFormat, 1.1) = 0 Then
            TippingFileWrite1W(tipfile) ' Write default file
        Else
            ' dwRoadDuty is set to 0 for the rail section and 1 for the road section before rows
            ' are parsed. Any code reached from ParseLine that reads it therefore sees the section
            ' being loaded.
            dwRoadDuty = 0
            For Tidx = 0 To 1 ' Rail Unlock/Lock
                For Lidx = 0 To 3
                    For Sidx = 0 To 1 '-1:30,1:30 Fwd/Bwd Gradient
                        For Idx = 0 To MAXSLEWIDX
                            ParseLine(Rw, tipfile, Idx)
                            TippingCRl1W(Tidx, Lidx, Sidx, Idx) = Rw
                        Next
                    Next
                Next
            Next

            dwRoadDuty = 1
            For Tidx = 0 To 1 ' Rail Unlock/Lock
                For Idx = 0 To MAXSLEWIDX
                    ParseLine(Rw, tipfile, Idx)
                    TippingCRd(Tidx, Idx) = Rw
                Next
            Next

            ' In tracks mode, the file must hold 36 stabiliser rows, and running out of lines
            ' before any of them sets the incorrect-data flag. Otherwise a single row is read
            ' without the slew check, and any further data left in the file also sets the flag.
            If blnFullCircleForTracksOutEnabled = True And eStabilisers = eStabiliserOption.ExtendingTracks Then
                For Idx = 0 To MAXSLEWIDX
                    If OurFileStreamRead.Peek() = -1 Then
                        blnIncorrectTippingTracksData = True
                    End If
                    ParseLine(Rw, tipfile, Idx)
                    TippingSTAB(Idx) = Rw
                Next
            Else
                ParseLine(Rw, tipfile, -1)
                TippingSTAB(0) = Rw
                If OurFileStreamRead.Peek() <> -1 Then
                    blnIncorrectTippingTracksData = True
                End If
            End If


            OurFileStreamRead.Close()
            ' The checksum gathered in usCSum over all parsed rows is kept per file: one for
            ' TIPPALT.CSV and one for every other name.
            If tipfile = "TIPPALT.CSV" Then
                dwCSumTippalt = usCSum
            Else
                dwCSumTipping = usCSum
            End If

            If dwTFileWrite = 1 Then
                TippingFileWrite1W(tipfile)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the file with append set to False, so any existing contents are replaced. The header
    ''' written here is the timestamp comment, the version, make, model and serial, then a blank
    ''' line. OpenTip skips this header when reading back.
    ''' </summary>
    Public Function OpenTipW(ByRef tipfile As String, ByRef FormatVersion As String) As Integer
        tipfilepath = strDir
        tipfilepath = tipfilepath + "\" + tipfile
        sw = New System.IO.StreamWriter(tipfilepath, False)
        sw.WriteLine("' Written at " + Format(Date.Parse(Date.Now), "ddMMMyy HH:mm")) ' 1.1.3.3
        sw.WriteLine("{0}   ' strFormatVersion", FormatVersion)
        sw.WriteLine("{0}   ' strMake", strMake)
        sw.WriteLine("{0}   ' strModel", strModel)
        sw.WriteLine("{0}   ' strSerNo", strSerNo)
        sw.WriteLine()
        Return 1
    End Function

    Public Sub RowWrite(ByRef Rw As TippingCS)
        ' The column order matches what ParseLine reads for format 1.1, with z before x. Geometry
        ' values are written to one decimal, so Stub 12.345 becomes "12.3", while TypedLoad and
        ' PLtd keep their default formatting.
        sw.Write("{0},{1:0.0},{2:0.0},{3:0.0},{4:0.0},{5:0.0},{6:0.0},{7},", _
             Rw.TypedLoad, Rw.Stub, Rw.Fore, Rw.Dipper, Rw.Slew, Rw.Cant, Rw.Grad, _
             Rw.PLtd)
        sw.Write("{0:0.0},{1:0.0},{2:0.0},{3}", Rw.z, Rw.x, Rw.r, Rw.Dated)
        ' CWt and Extn are written under the same condition ParseLine uses to read them, so a file
        ' written here reads back column for column. Extn is rounded to a whole number.
        If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then  ' 1.1.3.3
            sw.WriteLine(",{0:0.0},{1:0}", Rw.CWt, Rw.Extn)
        Else
            sw.WriteLine()
        End If
    End Sub

    Public Sub TippingFileWrite1W(tipfile As String)
        Dim Tidxs As String
        Dim Tidx As Integer
        Dim Lidx As Integer
        Dim Sidx As Integer
        Dim Idx As Integer

        Dim Rw As TippingCS

        If OpenTipW(tipfile, "1.1") = 0 Then Exit Sub
        sw.Write("' TIP LOAD,Stub,Fore,Dipper,Slew,Cant,Grad,Hyd Limit,LineZ,LineX,LineR,Date")
        If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then sw.WriteLine(",CWt,Extn") Else sw.WriteLine()
        dwRoadDuty = 0
        For Tidx = 0 To 1
            For Lidx = 0 To 3
                For Sidx = 0 To 1
                    Tidxs = "' rail "
                    If Tidx = 0 Then
                        Tidxs = Tidxs + "un"
                    End If
                    Tidxs = Tidxs + "locked "
                    ' Lidx values 0 to 3 give cant labels of -150, -50, 50 and 150 mm. Sidx 0 is
                    ' labelled as the -1:30 gradient.
                    Tidxs = Tidxs + "cant " + CStr(Lidx * 100 - 150) + "mm "
                    Tidxs = Tidxs + " grad "
                    If Sidx = 0 Then
                        Tidxs = Tidxs + "-1:30"
                    Else
                        Tidxs = Tidxs + "1:30"
                    End If
                    sw.WriteLine(Tidxs)
                    For Idx = 0 To MAXSLEWIDX
                        Rw = TippingCRl1W(Tidx, Lidx, Sidx, Idx)
                        RowWrite(Rw)
                    Next
                    sw.Flush()
                Next
            Next
        Next

        dwRoadDuty = 1
        For Tidx = 0 To 1
            Tidxs = "' road "
            If Tidx = 0 Then
                Tidxs = Tidxs + "un"
            End If
            Tidxs = Tidxs + "locked cant 0mm grad 1:0"
            sw.WriteLine(Tidxs)
            For Idx = 0 To MAXSLEWIDX
                Rw = TippingCRd(Tidx, Idx)
                RowWrite(Rw)
            Next
            sw.Flush()
        Next

        ' The stabiliser section mirrors the read side: 36 rows in tracks mode, otherwise a single
        ' row.
        If blnFullCircleForTracksOutEnabled = True And eStabilisers = eStabiliserOption.ExtendingTracks Then
            Tidxs = "' road with tracks full circle"
            Tidxs = Tidxs + " cant 0mm grad 1:0"
            sw.WriteLine(Tidxs)
            For Idx = 0 To MAXSLEWIDX
                Rw = TippingSTAB(Idx)
                RowWrite(Rw)
            Next
            sw.Flush()
        Else
            sw.WriteLine("' road with stabiliser")
            Rw = TippingSTAB(0)
            RowWrite(Rw)
        End If

        sw.Close()
        ' The checksum copied here is the one stored by the last read of this file, not one
        ' computed from the rows just written. SumsFileSave then persists it.
        If tipfile = "TIPPALT.CSV" Then
            dwCSumTippaltFl = dwCSumTippalt
        Else
            dwCSumTippingFl = dwCSumTipping
        End If
        SumsFileSave()
    End Sub

    ''' <summary>
    ''' Writes the second table layout with no lock dimension: 4 cant values × 2 gradients × 36
    ''' slews, which is 288 rows, all labelled locked. TippingFileRead2W reads the rows in this same
    ''' order.
    ''' </summary>
    Public Sub TippingFileWrite2W(tipfile As String)
        Dim Tidxs As String
        Dim Tidx As Integer
        Dim Sidx As Integer
        Dim Idx As Integer

        Dim Rw As TippingCS

        If OpenTipW(tipfile, "1.1") = 0 Then Exit Sub
        sw.Write("' TIP LOAD,Stub,Fore,Dipper,Slew,Cant,Grad,Hyd Limit,LineZ,LineX,LineR,Date")
        If dwCwtOpt = 1 Or dwAltDipOpt >= 6 Then sw.WriteLine(",CWt,Extn") Else sw.WriteLine()
        dwRoadDuty = 0
        For Tidx = 0 To 3
            For Sidx = 0 To 1

                Tidxs = "' rail "
                Tidxs = Tidxs + "locked "
                Tidxs = Tidxs + "cant " + CStr(Tidx * 100 - 150) + "mm "
                Tidxs = Tidxs + " grad "
                If Sidx = 0 Then
                    Tidxs = Tidxs + "-1:30"
                Else
                    Tidxs = Tidxs + "1:30"
                End If
                sw.WriteLine(Tidxs)
                For Idx = 0 To MAXSLEWIDX
                    Rw = TippingCRl2W(Tidx, Sidx, Idx)
                    RowWrite(Rw)
                Next
                sw.Flush()
            Next
        Next

        sw.Close()
        If tipfile = "TIPPALT2.CSV" Then
            dwCSumTippalt2Fl = dwCSumTippalt2
        Else
            dwCSumTipping2Fl = dwCSumTipping2
        End If
        SumsFileSave()
    End Sub

    ''' <summary>
    ''' A missing file is created from the current TippingCRl2W contents. An existing file is parsed
    ''' block by block, its checksum is stored under the TIPPALT2.CSV or tipping slot, and it is
    ''' rewritten when any row or the format requires it.
    ''' </summary>
    Public Sub TippingFileRead2W(tipfile As String)
        Dim Tidx As Integer
        Dim Sidx As Integer
        Dim Rw As TippingCS
        Dim Idx As Integer

        If OpenTip(tipfile, dblTipFormat, 1.1) = 0 Then
            TippingFileWrite2W(tipfile) ' Write default file
        Else
            dwRoadDuty = 0
            For Tidx = 0 To 3
                For Sidx = 0 To 1 '-1:30,1:30 Fwd/Bwd Gradient
                    For Idx = 0 To MAXSLEWIDX
                        ParseLine(Rw, tipfile, Idx)
                        TippingCRl2W(Tidx, Sidx, Idx) = Rw
                    Next
                Next
            Next
            OurFileStreamRead.Close()
            If tipfile = "TIPPALT2.CSV" Then
                dwCSumTippalt2 = usCSum
            Else
                dwCSumTipping2 = usCSum
            End If

            If dwTFileWrite = 1 Then
                TippingFileWrite2W(tipfile)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Format 1 is required here. The loop indexes and BRw are module-level, so they hold the last
    ''' indexes after return. There are 2 × 2 × 36 = 144 rail rows, followed by 2 × 36 = 72 road
    ''' rows, and no checksum is stored for this file.
    ''' </summary>
    Public Sub BackingFileRead(backfile As String)
        If OpenTip(backfile, dblBackFormat, 1) = 0 Then
            BackingFileWrite(backfile, False)
        Else
            dwRoadDuty = 0
            For LkdIdx = 0 To 1
                For CantIdx = 0 To 1 ' Grad 0%,2%
                    For SlewIdx = 0 To MAXSLEWIDX
                        ParseBLine(BRw, backfile, SlewIdx)
                        BackingCRl(LkdIdx, CantIdx, SlewIdx) = BRw
                    Next
                Next
            Next

            dwRoadDuty = 1
            For LkdIdx = 0 To 1
                For SlewIdx = 0 To MAXSLEWIDX
                    ParseBLine(BRw, backfile, SlewIdx)
                    BackingCRd(LkdIdx, SlewIdx) = BRw
                Next
            Next
            OurFileStreamRead.Close()
            If dwTFileWrite = 1 Then
                BackingFileWrite(backfile, True)

            End If
        End If
    End Sub
End Module
