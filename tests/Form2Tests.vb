' Drives Form2 through its controls' events, as a user's clicks and the timers do, on the camera
' stand-in in stubs/ (DRALERA_CAMERAS names a folder of images that each test makes).
Public Class Form2Tests

    ''' <summary>
    ''' Path where Form2 is expected to write its broadcast frame; the helpers delete it before each
    ''' check, so a file found afterwards must have been written since.
    ''' </summary>
    Private Shared ReadOnly CapFile As String = Path.Combine(Application.StartupPath, "cap.jpg")

    ''' <summary>
    ''' Rebuilds the camera folder from scratch with one PNG per colour, named cam0.png, cam1.png
    ''' and so on in argument order, then points DRALERA_CAMERAS at it. With no colours the folder
    ''' is left empty, which gives the no-device case. Each test calls it before Open so the new
    ''' form sees the new folder.
    ''' </summary>
    Private Shared Function Cameras(ByVal ParamArray colours() As Color) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "dralera-cameras")
        ' Deleting first drops images left by an earlier call, so their names cannot reach the
        ' list.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        For i As Integer = 0 To colours.Length - 1
            Paint(Path.Combine(folder, "cam" & i & ".png"), colours(i))
        Next
        Environment.SetEnvironmentVariable("DRALERA_CAMERAS", folder)
        Return folder
    End Function

    ''' <summary>
    ''' Writes a 64 by 48 image filled with one colour; repainting an existing file this way
    ''' simulates the camera producing a new frame.
    ''' </summary>
    Private Shared Sub Paint(ByVal file As String, ByVal colour As Color)
        Using image As New Bitmap(64, 48)
            Graphics.FromImage(image).Clear(colour)
            image.Save(file, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Pumps messages for 50 ms after showing, so load-time handlers have run before the test
    ''' inspects the controls.
    ''' </summary>
    Private Shared Function Open() As Form2
        Dim form As New Form2()
        form.Show()
        Pump(50)
        Return form
    End Function

    ' Calls a control's protected or private On... method, which raises the event that Form2 handles.
    Private Shared Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        ' Finds the method on the runtime type, so a handler's exception arrives wrapped in
        ' TargetInvocationException, which Broadcast relies on catching.
        target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    Private Shared Sub Click(ByVal link As LinkLabel)
        ' Uses the first link, so each control clicked through this helper must be a LinkLabel
        ' with at least one link.
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    ''' <summary>
    ''' Waits while processing Windows messages, so timer ticks and queued events on the UI thread
    ''' can run; a plain Sleep would block them. The loop runs at least once, even for zero.
    ''' </summary>
    Private Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop Until Date.Now > until
    End Sub

    ' The list shows a name up to the NUL that the driver writes after it.
    Private Shared Function Listed(ByVal form As Form2) As String()
        ' When an item has no NUL, Split returns the whole text as element 0, so "No Capture
        ' Device" comes through unchanged.
        Return form.lstDevices.Items.Cast(Of Object)().Select(Function(item) item.ToString().Split(ChrW(0))(0)).ToArray()
    End Function

    Private Shared Sub Broadcast(ByVal form As Form2)
        ' Removing the old frame first means AssertShows reads only a file written after this
        ' broadcast began.
        File.Delete(CapFile)
        Try
            Click(form.btnBroadcast)
        Catch ex As Reflection.TargetInvocationException
            ' Opening the viewing page throws under Mono (README); the timers are already running.
        End Try
        ' Gives the timers 200 ms to write cap.jpg before the caller reads it.
        Pump(200)
    End Sub

    Private Shared Sub AssertShows(ByVal colour As Color)
        ' Reading the bytes into a MemoryStream leaves the file unlocked, so the form can
        ' overwrite it while this bitmap is open.
        Using image As New Bitmap(New MemoryStream(File.ReadAllBytes(CapFile)))
            ' The frame must be 240 by 180, so the 64 by 48 source is scaled; only the centre
            ' pixel is sampled.
            Assert.Equal(New Size(240, 180), image.Size)
            Dim seen As Color = image.GetPixel(120, 90)
            ' The summed channel difference may be up to 30 to allow for JPEG compression; for
            ' example, blue read back as (3, 2, 250) gives 3 + 2 + 5 = 10.
            Assert.InRange(Math.Abs(CInt(seen.R) - colour.R) + Math.Abs(CInt(seen.G) - colour.G) + Math.Abs(CInt(seen.B) - colour.B), 0, 30)
        End Using
    End Sub

    ''' <summary>
    ''' After checking the controls, deleting cap.jpg and waiting 200 ms proves that no timer is
    ''' still writing frames.
    ''' </summary>
    Private Shared Sub AssertStopped(ByVal form As Form2)
        Assert.False(form.btnBroadcast.Enabled)
        Assert.False(form.btnStop.Enabled)
        Assert.True(form.btnStart.Enabled)
        Assert.False(form.Timer1.Enabled)
        Assert.False(form.btnRecOn.Visible)
        File.Delete(CapFile)
        Pump(200)
        Assert.False(File.Exists(CapFile))
    End Sub

    <Fact>
    Public Sub StartsWithItsWindowAndInstruction()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            Assert.True(form.Visible)
            Assert.Contains("Start Preview", form.lblInstruction.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ListsTheCamerasInOrderOrNone()
        Cameras(Color.Red, Color.Blue)
        Using form As Form2 = Open()
            Assert.Equal(New String() {"cam0.png", "cam1.png"}, Listed(form))
            Assert.Equal(0, form.lstDevices.SelectedIndex)
            Assert.True(form.btnStart.Enabled)
        End Using
        ' An empty folder must yield the single placeholder entry and a disabled Start.
        Cameras()
        Using form As Form2 = Open()
            Assert.Equal(New String() {"No Capture Device"}, Listed(form))
            Assert.False(form.btnStart.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartPreviewConnectsTheChosenCamera()
        Dim folder As String = Cameras(Color.Red, Color.Blue)
        Using form As Form2 = Open()
            Click(form.btnStart)
            Assert.True(form.btnBroadcast.Enabled)
            Assert.True(form.btnStop.Enabled)
            Assert.False(form.btnStart.Enabled)
            Assert.False(form.lblInstruction.Visible)
        End Using
        Using form As Form2 = Open()
            ' Removing the chosen camera's image before starting makes the connection fail, so
            ' Broadcast and Stop must stay disabled.
            File.Delete(Path.Combine(folder, "cam1.png"))
            form.lstDevices.SelectedIndex = 1
            Click(form.btnStart)
            Assert.False(form.btnBroadcast.Enabled)
            Assert.False(form.btnStop.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BroadcastWritesTheNewestFrame()
        Dim folder As String = Cameras(Color.Red, Color.Blue)
        Using form As Form2 = Open()
            form.lstDevices.SelectedIndex = 1
            Click(form.btnStart)
            Broadcast(form)
            Assert.True(form.Timer1.Enabled)
            Assert.True(form.timerStop.Enabled)
            Assert.True(form.btnRecOn.Visible)
            AssertShows(Color.Blue)
            ' Repainting the same file after the first check shows that later frames replace the
            ' first one in cap.jpg.
            Paint(Path.Combine(folder, "cam1.png"), Color.Lime)
            Pump(200)
            AssertShows(Color.Lime)
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsTheBroadcast()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            Click(form.btnStart)
            Broadcast(form)
            AssertShows(Color.Red)
            Click(form.btnStop)
            AssertStopped(form)
        End Using
    End Sub

    <Fact>
    Public Sub DemoLimitStopsAndSaysSo()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            Click(form.btnStart)
            Broadcast(form)
            ' 180000 ms is three minutes, matching the caption checked below.
            Assert.Equal(180000, form.timerStop.Interval)
            Dim captions As New List(Of String)
            ' If the tick handler shows a modal message box, Raise does not return until that box
            ' closes; this timer still ticks inside the modal loop, closes every form other than
            ' Form2 and records its caption.
            Dim closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each shown As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                            If shown IsNot form Then captions.Add(shown.Text) : shown.Close()
                                        Next
                                    End Sub
            closer.Start()
            Raise(form.timerStop, "OnTick", EventArgs.Empty)
            closer.Stop()
            Assert.Contains("DraleRa version - 3 minutes only!", captions)
            AssertStopped(form)
        End Using
    End Sub

    <Fact>
    Public Sub HidesToTheTrayAndOpensAgain()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            form.Panel5.Refresh()
            Assert.True(form.NotifyIcon1.Visible)
            ' A left click on Panel5 hides the form while the tray icon stays visible; the tray
            ' menu item then shows it again.
            Raise(form.Panel5, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.False(form.Visible)
            form.ApriProgrammaToolStripMenuItem.PerformClick()
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TrayMenuOpensOnARightClickOnly()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            Raise(form.NotifyIcon1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.False(form.ContextMenuStrip1.Visible)
            Raise(form.NotifyIcon1, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
            Assert.True(form.ContextMenuStrip1.Visible)
            ' Hiding the menu keeps it from staying open after the test ends.
            form.ContextMenuStrip1.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub TrayStopEndsTheBroadcast()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            Click(form.btnStart)
            Broadcast(form)
            AssertShows(Color.Red)
            form.StopAllarmeToolStripMenuItem.PerformClick()
            AssertStopped(form)
        End Using
    End Sub

    <Fact>
    Public Sub TrayExitEndsTheProgram()
        Cameras(Color.Red)
        Using form As Form2 = Open()
            Click(form.btnStart)
            Broadcast(form)
            form.ExitToolStripMenuItem.PerformClick()
            Assert.False(form.Timer1.Enabled)
            Assert.False(form.NotifyIcon1.Visible)
            ' The form must have left OpenForms, so Exit closed it before the Using block disposes
            ' it.
            Assert.DoesNotContain(form, Application.OpenForms.Cast(Of Form)())
        End Using
    End Sub

End Class
