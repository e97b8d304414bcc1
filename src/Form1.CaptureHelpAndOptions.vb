' Handles Form1's window capture, the help viewer and several machine option controls. The capture
' button copies the client area, as it appears on screen, into a bitmap on the clipboard and then
' tries to start Paint. Help opens one external viewer tracked in helpProcess: the first click
' starts it, later clicks bring its window forward, and the Exited handler, a failed start and
' form closing each clear the field so a later click can start a fresh viewer. The road and rail
' buttons and the restriction check boxes enable dependent controls and set fields such as
' HgtRestrict, WallRestrict and StubStart.
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub btnClipImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipImage.Click
        Dim g1 As Graphics, MyBitMap As Bitmap

        ' Use this to capture the current graphics from the active form.
        g1 = CreateGraphics()

        ' Create a bitmap the size of the form's client area
        MyBitMap = New Bitmap(ClientRectangle.Width, _
        ClientRectangle.Height, g1)

        ' The bitmap takes its resolution from g1, so g1 is disposed only after the copy;
        ' CopyFromScreen reads actual screen pixels, so anything overlapping the form at that
        ' moment is captured too.
        Dim g2 As Graphics = Graphics.FromImage(MyBitMap)

        ' Copy the client area as it is shown on screen into the bitmap.
        g2.CopyFromScreen(PointToScreen(Point.Empty), Point.Empty, ClientRectangle.Size)
        ' MyBitMap itself is not disposed, since it is handed to the clipboard next.
        g2.Dispose()
        g1.Dispose()

        ' Without the copy argument, the bitmap stays on the clipboard only while this application
        ' is running.
        Clipboard.SetDataObject(MyBitMap)

        frmMsg.Show("Window saved to clipboard, paste it to paint for edit or file save", , 10000)

        ' A failure to launch Paint only shows a second timed message; the clipboard image is kept
        ' either way.
        Try
            ' open microsoft paint
            Process.Start("mspaint.exe")
        Catch
            frmMsg.Show("Can't seem to open paint, try something else", , 10000)

        End Try
        Exit Sub
    End Sub

    ' To display the help documents
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim helpFileName As String = Nothing
        Dim iHandle As IntPtr
        Dim ex As Exception
        ' helpProcess is Nothing until a viewer has been started, and again after it exits, fails
        ' to start or is closed with the form; otherwise the existing window is reused instead of
        ' opening a second one.
        If (helpProcess Is Nothing) Then
            ' Determine file name for help 
            Try
                helpFileName = planning.GetFileNameFromBaseName(HELP_FILE_BASE_NAME, HELP_FILE_TYPE)
            Catch
                ' If the lookup throws, helpFileName stays Nothing, so the user sees this message
                ' and then the 'Could not find file' one below.
                MsgBox("Could not access file: " + HELP_FILE_BASE_NAME)
            End Try
            If (helpFileName IsNot Nothing) Then
                StartHelpProcessWindow(helpFileName)
            Else
                MsgBox("Could not find file: " + HELP_FILE_BASE_NAME)
            End If
        Else
            Try
                ' Refresh discards the Process object's cached data so MainWindowHandle reflects
                ' the viewer's current main window.
                helpProcess.Refresh()
                ' get handle to the window
                iHandle = helpProcess.MainWindowHandle
                ' restore if minimized or maximised
                ShowWindow(iHandle, 9)
                ' bring it to foreground
                SetForegroundWindow(iHandle)
            Catch ex
                MsgBox("Help Button " + ex.Message)
            End Try
        End If
    End Sub

    ' Set up for only one help doco required
    ' create the help process then the reference for it
    Private Sub StartHelpProcessWindow(ByVal helpFileName As String)
        Try
            helpProcess = New System.Diagnostics.Process()
            helpProcess.StartInfo.FileName = helpFileName
            ' Mono hands no document to the desktop's viewer, so on Linux xdg-open opens the guide.
            If Environment.OSVersion.Platform = PlatformID.Unix Then helpProcess.StartInfo = New ProcessStartInfo("xdg-open", """" & helpFileName & """")
            ' The Unix branch replaces the whole StartInfo, dropping the FileName set above, so
            ' the window style is set afterwards to apply on both platforms.
            helpProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ' Without EnableRaisingEvents the Exited event is not raised, and helpProcess would
            ' stay set after the viewer closes.
            helpProcess.EnableRaisingEvents = True
            ' Exited then runs on the window's thread, which also uses helpProcess.
            helpProcess.SynchronizingObject = Me
            AddHandler helpProcess.Exited, New EventHandler(AddressOf HelpProcessExited)
            helpProcess.Start()
        Catch exp As Exception
            MsgBox(exp.Message)
            ' Clearing the field after a failed start lets the next Help click try again instead
            ' of trying to restore a window that never opened.
            If (helpProcess IsNot Nothing) Then
                helpProcess.Close()
                helpProcess = Nothing
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Clears the tracked process so the next Help click opens the guide again. SynchronizingObject
    ''' makes this run on the window's thread.
    ''' </summary>
    Private Sub HelpProcessExited(ByVal sender As Object, ByVal e As EventArgs)
        Dim ex As Exception
        Try
            ' The field may already be Nothing, for instance after FormClosing has cleared it.
            If (helpProcess IsNot Nothing) Then
                helpProcess.Close()
                helpProcess = Nothing
            End If
        Catch ex
            MsgBox("ProcessExited " + ex.Message)
        End Try
    End Sub

     Private Sub btnRoadUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRoadUse.CheckedChanged
        ' Only the newly checked button acts; the CheckedChanged raised when it becomes unchecked
        ' falls through.
        If btnRoadUse.Checked Then
            ' With extending-track stabilisers the option is allowed on road, but it starts
            ' unchecked after each switch.
            If eStabilisers = eStabiliserOption.ExtendingTracks Then
                chkStabiliser.Enabled = True
                chkStabiliser.Checked = False
            End If
            ' Setting Checked to True raises chkAxleLock_CheckedChanged, which writes an axle
            ' label, so the Text assignment must stay after it for 'Tracked Machine' to remain;
            ' the lock is also disabled so the user cannot release it.
            If dwRoadLocked = 1 Then
                chkAxleLock.Checked = True
                chkAxleLock.Enabled = False
                chkAxleLock.Text = "Tracked Machine"
            Else
                chkAxleLock.Enabled = True
                chkAxleLock.Checked = False
            End If
        End If
    End Sub
    Private Sub chkAxleLock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAxleLock.CheckedChanged
        ' The wording follows dwRoadDuty, not which of the road and rail buttons is checked: zero
        ' gives the Rail labels, any other value the Road labels.
        If dwRoadDuty = 0 Then
            If chkAxleLock.Checked = True Then
                chkAxleLock.Text = "Axle Locked ( Rail )"
            Else
                chkAxleLock.Text = "Axle Unlocked ( Rail )"
            End If

        Else
            If chkAxleLock.Checked = True Then
                chkAxleLock.Text = "Axle Locked ( Road )"
            Else
                chkAxleLock.Text = "Axle Unlocked ( Road )"
            End If
        End If

    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' VB converts True to -1 in arithmetic, so a checked chkSlow stores 1 + -1 = 0 under
        ' Faster and an unchecked one stores 1 + 0 = 1.
        Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\NORVINIX\PLANNER", "Faster", 1 + chkSlow.Checked, RegistryValueKind.DWord)

        UserFileSave()
    End Sub

    Private Sub txtStubStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtStubStartM_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStubStartM.Leave
        ' Val reads the leading number and ignores the rest, so '2.5m' becomes '2.50', '3.456'
        ' becomes '3.46', and text with no leading number becomes '0.00'.
        txtStubStartM.Text = Format(Val(txtStubStartM.Text), "0.00")
    End Sub

    Private Sub chkHgtRestrict_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHgtRestrict.CheckedChanged
        ' True times -1 is 1, so HgtRestrict holds 1 when checked and 0 when not.
        HgtRestrict = chkHgtRestrict.Checked * -1

        If chkHgtRestrict.Checked Then
            txtStubStartM.Enabled = True
        Else
            txtStubStartM.Enabled = False
            ' Turning the restriction off puts StubStart back to dblStubMax; the text box contents
            ' are left as they are.
            StubStart = dblStubMax
        
        End If
        lblStubStartM.Enabled = txtStubStartM.Enabled

    End Sub

    Private Sub chkWall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWallRestrict.CheckedChanged
        ' WallRestrict is 1 or 0 in the same way; unchecking only disables txtWallRestrict and
        ' resets no value.
        WallRestrict = chkWallRestrict.Checked * -1

        If chkWallRestrict.Checked Then
            txtWallRestrict.Enabled = True
        Else
            txtWallRestrict.Enabled = False
        End If
    End Sub
    Private Sub btnRailUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRailUse.CheckedChanged
        If btnRailUse.Checked Then
            ' On rail, extending-track stabilisers are forced off and disabled; any other
            ' stabiliser option is re-enabled and keeps its checked state.
            If eStabilisers = eStabiliserOption.ExtendingTracks Then
                chkStabiliser.Enabled = False
                chkStabiliser.Checked = False
            Else
                chkStabiliser.Enabled = True
            End If
            ' The axle label is written here directly, because chkAxleLock_CheckedChanged fires
            ' only when Checked actually changes and takes its wording from dwRoadDuty rather than
            ' from this button.
            chkAxleLock.Enabled = True
            chkAxleLock.Checked = False

            If chkAxleLock.Checked = True Then
                chkAxleLock.Text = "Axle Locked ( Rail )"
            Else
                chkAxleLock.Text = "Axle Unlocked ( Rail )"
            End If
        End If
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ex As Exception
        Try
            If (helpProcess IsNot Nothing) Then
                ' CloseMainWindow asks the viewer to close its window rather than killing it, and
                ' Close then only releases this form's handle to the process; a viewer that has
                ' already exited is left to HelpProcessExited.
                If (Not helpProcess.HasExited) Then
                    helpProcess.CloseMainWindow()
                    helpProcess.Close()
                    helpProcess = Nothing
                End If
            End If
        Catch ex
            MsgBox("Form1_FormClosing " + ex.Message)
        End Try
    End Sub

End Class
Public Class emulator
End Class
