Imports Planner.Module2

''' <summary>The limits set-up control, the system errors dialog and the help dialog (jobs 11 to 13).</summary>
Public Class DialogTests

    ''' <summary>
    ''' Drives the limits set-up control, the clockwise range check, the system errors dialog and
    ''' the help dialog, letting DialogAnswerer type Entry into each input box and press OK. Seen
    ''' keeps each dialog's text in order, so a test clears it before a click and reads it by index
    ''' afterwards.
    ''' </summary>
    <Fact>
    Public Sub LimitsSetupTakesAValueInsideItsRangeAndRefusesOneOutside()
        Using answerer As New DialogAnswerer, host As New Form, limits As New ctlNorvinixLimitsSetup
            host.Controls.Add(limits)
            host.Show()
            Dim changes = 0
            AddHandler limits.DateChangedEvent, Sub() changes += 1
            ' 350 is accepted, shown with one decimal and a degree sign, and raises
            ' DateChangedEvent once.
            answerer.Entry = "350"
            limits.btFrontCCW.PerformClick()
            Assert.Equal("350.0°", limits.lblFrontCCW.Text)
            Assert.Equal(350.0, limits.FrontLimits.CCW)
            Assert.Equal(1, changes)
            Assert.Contains("Front Counter-Clockwise Limit", answerer.Seen(0))
            answerer.Seen.Clear()
            answerer.Entry = "150"
            limits.btRearCW.PerformClick()
            ' 150 lies outside 180° to 225°, so a second dialog gives the range and RearLimits.CW
            ' ends at 185 rather than 150.
            Assert.Contains("Limit Ranges are: 180.0° To 225.0°", answerer.Seen(1))
            Assert.Equal(185.0, limits.RearLimits.CW)
            answerer.Seen.Clear()
            answerer.Entry = "north"
            ' A non-numeric entry sets KeyisOK False after one dialog and raises no change event.
            limits.btFrontCW.PerformClick()
            Assert.False(KeyisOK)
            Assert.Single(answerer.Seen)
            Assert.Equal(1, changes)
        End Using
    End Sub

    <Fact>
    Public Sub WithinLimitsFollowsTheClockwiseArcThroughZero()
        ' The arc runs clockwise from 315 through 360 to 0 and includes both ends; 300 and 10 fall
        ' outside it.
        Assert.True(checkWithinLimits(355, 315, 0))
        Assert.True(checkWithinLimits(315, 315, 0))
        Assert.True(checkWithinLimits(0, 315, 0))
        Assert.False(checkWithinLimits(300, 315, 0))
        Assert.False(checkWithinLimits(10, 315, 0))
        Assert.True(checkWithinLimits(180, 135, 180))
        Assert.False(checkWithinLimits(181, 135, 180))
    End Sub

    <Fact>
    Public Sub SystemErrorsListsReloadsClearsAndHidesReportedErrors()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            ' The error list is shared, so it is emptied before counting.
            ReportSystemErrors.ClearList()
            ReportSystemErrors.ReportSystemError("first fault")
            ReportSystemErrors.ReportSystemError("second fault")
            Dim dialog As New SystemErrors
            dialog.Show()
            Assert.Equal(2, dialog.SystemErrorsListBox.Items.Count)
            Assert.Contains("first fault", CStr(dialog.SystemErrorsListBox.Items(0)))
            Assert.Equal("HIDE", dialog.ShowSystemErrors.Text)
            ReportSystemErrors.ReportSystemError("third fault")
            dialog.Reload.PerformClick()
            Assert.Equal(3, dialog.SystemErrorsListBox.Items.Count)
            dialog.Clear.PerformClick()
            Assert.Empty(dialog.SystemErrorsListBox.Items)
            Assert.Empty(ReportSystemErrors.reportArray)
            ' HIDE switches recording off, so the next report is dropped; the second click turns
            ' it back on before exit, and dwSystemErrorsOn is 1 afterwards.
            dialog.ShowSystemErrors.PerformClick()
            Assert.Equal("SHOW", dialog.ShowSystemErrors.Text)
            ReportSystemErrors.ReportSystemError("not recorded")
            Assert.Empty(ReportSystemErrors.reportArray)
            dialog.ShowSystemErrors.PerformClick()
            dialog.btExit1.PerformClick()
            Assert.True(dialog.IsDisposed)
            Assert.Equal(1, dwSystemErrorsOn)
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsItsTextAndOkCloses()
        Dim dialog As New Help
        dialog.Show()
        Assert.Contains("CAPACITY PLANNER HELP", dialog.txtResult.Text)
        dialog.btnOk.PerformClick()
        Assert.True(dialog.IsDisposed)
    End Sub

End Class
