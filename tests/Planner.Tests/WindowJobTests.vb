Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Planner.Module2

''' <summary>The main window's other jobs (4 to 10), each through the program's own handlers.</summary>
Public Class WindowJobTests

    ''' <summary>
    ''' Drives the main window's buttons and handlers for copying, capturing, help, the service
    ''' code, saving, the set-up choices and closing, and checks what each leaves on the clipboard,
    ''' in the registry, in user.dat or in a child process. Raise calls a control's protected On…
    ''' method by reflection, so events other than a button click are raised as Windows Forms would
    ''' raise them. Each test starts its own Form1 with StartPlanner and reads results from
    ''' Module2's globals straight after the action.
    ''' </summary>
    Private Shared Sub Raise(control As Control, handler As String, Optional args As EventArgs = Nothing)
        control.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {If(args, EventArgs.Empty)})
    End Sub

    <Fact>
    Public Sub CopyTextPutsTheReportOnTheClipboard()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            ' A calculation first fills txtResult1, which the copy puts on the clipboard.
            frm.btnCalc.PerformClick()
            answerer.Seen.Clear()
            frm.btnClipText.PerformClick()
            Assert.Equal(txtResult1, Clipboard.GetText())
            Assert.Contains(" Rated Min. Capacity ", Clipboard.GetText())
            Assert.Contains("Result text saved to clipboard", answerer.Seen(0))
            ' The test expects the notepad launch to fail here and be reported in a second dialog.
            Assert.Contains("Can't seem to open notepad", answerer.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub CaptureImagePutsTheWindowOnTheClipboard()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            ' Mono's clipboard does not hand images back, so the image itself cannot be read here.
            answerer.Seen.Clear()
            frm.btnClipImage.PerformClick()
            Assert.Contains("Window saved to clipboard", answerer.Seen(0))
            Assert.Contains("Can't seem to open paint", answerer.Seen(1))
        End Using
    End Sub

    <Fact>
    Public Sub HelpLooksForTheGuideInTheCurrentFolder()
        Dim keep = Directory.GetCurrentDirectory()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            answerer.Seen.Clear()
            frm.btnHelp.PerformClick()
            Assert.DoesNotContain(answerer.Seen, Function(s) s.Contains("Could not find file"))
            ' The guide is looked up in the current folder, so moving to the temp folder makes it
            ' missing; Finally moves back so later tests still find their files.
            Directory.SetCurrentDirectory(Path.GetTempPath())
            Try
                Raise(frm, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
                frm.btnHelp.PerformClick()
            Finally
                Directory.SetCurrentDirectory(keep)
            End Try
            Assert.Contains(answerer.Seen, Function(s) s.Contains("Could not find file: NORVINIX Capacity Planner guide"))
        End Using
    End Sub

    <Fact>
    Public Sub FormClickOpensTheServiceCodeBoxAndTheCodeOpensTheEngineeringPanel()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            Assert.False(frm.TextBox1.Visible)
            ' Clicking the form itself reveals the hidden code box.
            Raise(frm, "OnClick")
            Assert.True(frm.TextBox1.Visible)
            ' Typing the right code shows pnlExtra at once, without leaving the box.
            frm.TextBox1.Text = "891109"
            Assert.True(frm.pnlExtra.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SaveStoresFasterAndWritesUserDat()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            Dim userFile = Path.Combine(strDir, "user.dat")
            Dim before = File.GetLastWriteTimeUtc(userFile)
            ' The pause lets the write time differ where file times move in one-second steps.
            Threading.Thread.Sleep(1100)
            frm.chkSlow.Checked = False
            Raise(frm.btnSave, "OnClick")
            ' Faster is stored as 1 when chkSlow is cleared and as 0 when it is checked.
            Assert.Equal(1, Registry.GetValue(PLANKEY, "Faster", -1))
            frm.chkSlow.Checked = True
            Raise(frm.btnSave, "OnClick")
            Assert.Equal(0, Registry.GetValue(PLANKEY, "Faster", -1))
            Assert.True(File.GetLastWriteTimeUtc(userFile) > before)
            ' Zeroing the value and reading user.dat again shows that the saved file yields 75.
            dwDutyPerCentRlUlkd = 0
            UserFileRead()
            Assert.Equal(75, dwDutyPerCentRlUlkd)
            Assert.Equal(6000, ExtensionToCanSensors(0).MaxLength)
        End Using
    End Sub

    <Fact>
    Public Sub SetUpAndRestrictionInputsFollowTheChoice()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            frm.chkAxleLock.Checked = True
            Assert.Equal("Axle Locked ( Rail )", frm.chkAxleLock.Text)
            frm.btnRoadUse.Checked = True
            ' The road duty follows only after the form's events run, so messages are pumped until
            ' it is set.
            DialogAnswerer.PumpUntil(Function() dwRoadDuty = 1, 5)
            frm.chkAxleLock.Checked = True
            Assert.Equal("Axle Locked ( Road )", frm.chkAxleLock.Text)
            frm.btnRailUse.Checked = True
            Assert.Equal("Axle Unlocked ( Rail )", frm.chkAxleLock.Text)
            frm.chkStabiliser.Checked = True
            Assert.Equal("Stabs Deployed", frm.chkStabiliser.Text)
            Assert.True(frm.picYellStab.Visible)

            frm.chkHgtRestrict.Checked = True
            Assert.True(frm.txtStubStartM.Enabled AndAlso frm.lblStubStartM.Enabled)
            ' Leaving the box strips the unit and rounds to two decimals: 3.456m becomes 3.46.
            frm.txtStubStartM.Text = "3.456m"
            Raise(frm.txtStubStartM, "OnLeave")
            Assert.Equal("3.46", frm.txtStubStartM.Text)
            frm.chkHgtRestrict.Checked = False
            Assert.False(frm.txtStubStartM.Enabled)
            frm.txtHeightMax.Text = "3"
            Raise(frm.txtHeightMax, "OnLeave")
            Assert.Equal("3.00", frm.txtHeightMax.Text)

            frm.chkWallRestrict.Checked = True
            Assert.True(frm.txtWallRestrict.Enabled)
            frm.txtWallRestrict.Text = "2.0" : frm.txtMaxLiftRadius.Text = "6.0"
            Using picture As New Bitmap(frm.picResult.Width, frm.picResult.Height)
                frm.picResult.DrawToBitmap(picture, New Rectangle(Point.Empty, picture.Size))
                ' 2 m of a 6 m radius is 50 px each side of the centre line x = 167.
                Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(117, 100).ToArgb())
                Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(217, 100).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ClosingThePlannerClosesTheHelpViewer()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            ' A running process is put in the private helpProcess field; closing the form must end
            ' it and clear the field.
            Dim viewer = Process.Start("sleep", "30")
            Dim field = GetType(Form1).GetField("helpProcess", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' A separate Process for the same id can still be waited on after the form lets go of
            ' its own.
            Dim watch = Process.GetProcessById(viewer.Id)
            field.SetValue(frm, viewer)
            frm.Close()
            Assert.Null(field.GetValue(frm))
            Assert.True(watch.WaitForExit(5000))
        End Using
    End Sub

End Class
