Imports System.IO
Imports Planner.Module2
' One test a job, through the program's own Form1 as My.MyApplication creates it.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the planner as the application does and checks the machine data loaded at start-up, then
''' the live set-up display, the commented value reader and the self-closing message box. The
''' assembly attribute runs tests one at a time, as they share Module2's globals and the
''' application's open forms.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub StartupLoadsTheMachineAndOpensReadyForInput()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            Assert.True(frm.Enabled)
            ' Start-up opens exactly one dialog, showing the machine information.
            Assert.Contains("Machine specific information", Assert.Single(answerer.Seen))
            Assert.Equal("NORVINIX", frm.LblMachine.Text)
            Assert.Equal("RRX 9.29 BSP Ext Crane", frm.LblModel.Text)
            Assert.Equal("RRX-0001", frm.LblSerNo.Text)
            Assert.EndsWith(SWVERSION, frm.Text)
            Assert.Equal(2000, dblSb)
            Assert.Equal(6, dwAltDipOpt)
            Assert.Equal(6000, ExtensionToCanSensors(0).MaxLength)
            Assert.Equal(1, dwEmulation)
        End Using
    End Sub

    <Fact>
    Public Sub LiveDisplayFollowsTheSetUp()
        Using answerer As New DialogAnswerer, frm = StartPlanner(answerer)
            frm.btnRoadUse.Checked = True
            ' The panels follow the choice only after the form's events run, so messages are
            ' pumped for up to 5 s.
            DialogAnswerer.PumpUntil(Function() Not frm.pnlCant.Visible, 5)
            Assert.True(frm.pnlRoad.Visible)
            frm.btnRailUse.Checked = True
            frm.chkAxleLock.Checked = True
            frm.txtCant.Text = "150"
            frm.btnCantDn.Checked = True
            DialogAnswerer.PumpUntil(Function() frm.picAxleLocked.Visible, 5)
            Assert.True(frm.pnlCant.Visible)
            Assert.False(frm.picAxleUnLocked.Visible)
            ' A cant of 150 set down reads as −150 and gives an angle of −6.0 to one decimal.
            Assert.Equal(-6.0, dblFCantAngleR, 1)
            Assert.Equal("-150", frm.lblCant.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ParserSkipsCommentsAndBlankLinesAndKeepsValuesAtEndOfFile()
        Dim path = IO.Path.GetTempFileName()
        File.WriteAllText(path, "' header comment" & vbCrLf & vbCrLf & "2.5   ' a double" & vbCrLf & "7 ' an integer" & vbCrLf & "text  ' a string" & vbCrLf)
        OurFileStreamRead = File.OpenText(path)
        Try
            Dim d As Double, i As Integer = 42
            ' The readers take one value a line from OurFileStreamRead, skipping comment and blank
            ' lines and cutting at the apostrophe; getstr keeps the spaces before it.
            getdbl(d)
            Assert.Equal(2.5, d)
            Assert.Equal(7, getint())
            Assert.Equal("text  ", getstr())
            ' At end of file getint(i) leaves i unchanged and getdbl() returns 0.
            getint(i)
            Assert.Equal(42, i)
            Assert.Equal(0.0, getdbl())
        Finally
            OurFileStreamRead.Close()
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub TimedMessageClosesByItself()
        Using box As New Msg
            Dim started = Date.Now
            ' With no DialogAnswerer running, only the 300 ms timeout can close the box, which
            ' then returns Cancel.
            Assert.Equal(DialogResult.Cancel, box.Show("Checking the timeout", MsgBoxStyle.OkCancel, 300))
            Assert.InRange((Date.Now - started).TotalSeconds, 0.2, 5)
        End Using
    End Sub

End Class
