' Drives a webcam through the Video for Windows capture API. On load it lists the capture drivers.
' Start creates a child capture window inside picCapture and connects the chosen driver. Broadcast
' starts Timer1, whose ticks grab a frame through the clipboard, scale it to 240x180 and overwrite
' cap.jpg in the startup folder; it also opens a browser on port 7756 of the first local address.
' Every capture call shares the window handle hHwnd, so Start must run before Broadcast and Stop,
' while the tray icon lets the form hide and reappear.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting
Imports System.IO

Public Class Form2

    ''' <summary>
    ''' Startup folder of the application; Timer1_Tick writes cap.jpg here, replacing the previous
    ''' frame on each tick.
    ''' </summary>
    Dim DirApp As New DirectoryInfo(Application.StartupPath)
    Dim btnLanState As Boolean

#Region "API Declarations"

    ''' <summary>
    ''' Base of the capture message range; each WM_CAP_* value below is an offset from it, e.g.
    ''' WM_CAP_DRIVER_CONNECT is &amp;H400 + 10 = &amp;H40A.
    ''' </summary>
    Private Const WM_CAP As Short = &H400S
    Private Const WM_CAP_DRIVER_CONNECT As Int32 = WM_CAP + 10
    Private Const WM_CAP_DRIVER_DISCONNECT As Int32 = WM_CAP + 11
    Private Const WM_CAP_EDIT_COPY As Int32 = WM_CAP + 30
    Private Const WM_CAP_SET_OVERLAY As Int32 = WM_CAP + 51
    Private Const WM_CAP_GRAB_FRAME As Long = WM_CAP + 60

    Const GRAB_FRAME_NOSTOP As Long = WM_CAP + 61
    Private Const WM_CAP_SET_PREVIEW As Int32 = WM_CAP + 50
    Private Const WM_CAP_SET_PREVIEWRATE As Int32 = WM_CAP + 52
    Private Const WM_CAP_SET_SCALE As Int32 = WM_CAP + 53
    Private Const WS_CHILD As Int32 = &H40000000
    Private Const WS_VISIBLE As Int32 = &H10000000
    Private Const SWP_NOMOVE As Short = &H2S
    Private Const SWP_NOSIZE As Short = 1
    Private Const SWP_NOZORDER As Short = &H4S
    Private Const HWND_BOTTOM As Short = 1

    ''' <summary>
    ''' lParam is marshalled as AsAny so one declaration accepts the plain integer 0 that every call
    ''' in this form passes.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, <MarshalAs(UnmanagedType.AsAny)> ByVal lParam As Object) As Int32
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hwnd As Int32, ByVal hWndInsertAfter As Int32, ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal wFlags As Int32) As Int32
    Public Declare Function DestroyWindow Lib "user32" (ByVal hndw As Int32) As Boolean

    Public Declare Function capCreateCaptureWindowA Lib "avicap32.dll" _
    (ByVal lpszWindowName As String, ByVal dwStyle As Int32, ByVal x As Int32, ByVal y As Int32, ByVal nWidth As Int32, ByVal nHeight As Short, ByVal hWndParent As Int32, ByVal nID As Int32) As Int32
    ''' <summary>
    ''' Writes the driver's name and version into the two caller-supplied string buffers and returns
    ''' False once the index is past the last installed driver.
    ''' </summary>
    Public Declare Function capGetDriverDescriptionA Lib "avicap32.dll" (ByVal wDriver As Short, ByVal lpszName As String, ByVal cbName As Int32, ByVal lpszVer As String, ByVal cbVer As Int32) As Boolean

    Private Const WM_CAP_SEQUENCE As Int32 = WM_CAP + 62
    Private Const WM_CAP_FILE_SAVEAS As Int32 = WM_CAP + 23

#End Region

    ''' <summary>
    ''' Zero-based driver index copied from the selected list row, so row order must match the order
    ''' in which LoadDeviceList enumerated the drivers.
    ''' </summary>
    Private iDevice As Integer = 0

    ''' <summary>
    ''' Handle of the capture child window, set by OpenPreviewWindow and used by ClosePreviewWindow
    ''' and by each Timer1 tick.
    ''' </summary>
    Private hHwnd As Int32

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadDeviceList()

        ' The placeholder row is added only when no driver was found, and Start is then disabled,
        ' so row 0 is a real driver whenever Start is enabled.
        If lstDevices.Items.Count > 0 Then
            btnStart.Enabled = True
            lstDevices.SelectedIndex = 0
            btnStart.Enabled = True
        Else
            lstDevices.Items.Add("No Capture Device")
            btnStart.Enabled = False
        End If

    End Sub

    Private Sub LoadDeviceList()
        ' Buffers are pre-filled with 100 characters because the native call writes into them and
        ' is told each holds 100; Trim strips the padding before the name is listed.
        Dim strName As String = Space$(100)
        Dim strVer As String = Space$(100)
        Dim bReturn As Boolean
        Dim x As Integer = 0

        ' Probes indices 0, 1, 2 and so on until the first failure, so with two drivers the loop
        ' tries 0, 1 and 2 and adds two rows.
        Do
            bReturn = capGetDriverDescriptionA(x, strName, 100, strVer, 100)
            If bReturn Then lstDevices.Items.Add(strName.Trim)
            x += 1
        Loop Until bReturn = False
    End Sub

    Private Sub OpenPreviewWindow()
        ' Creates a visible 240x180 child window at the top-left of picCapture; the driver must be
        ' connected before the preview settings below take effect.
        Me.hHwnd = capCreateCaptureWindowA(iDevice, WS_VISIBLE Or WS_CHILD, 0, 0, 240, 180, picCapture.Handle.ToInt32, 0)

        ' On success scaling is turned on (-1 as True), preview refreshes every 40 ms and preview
        ' starts; on failure the window is destroyed and Start stays enabled.
        If SendMessage(Me.hHwnd, WM_CAP_DRIVER_CONNECT, iDevice, 0) Then
            SendMessage(Me.hHwnd, WM_CAP_SET_SCALE, -1, 0)
            SendMessage(Me.hHwnd, WM_CAP_SET_PREVIEWRATE, 40, 0)
            SendMessage(Me.hHwnd, WM_CAP_SET_PREVIEW, -1, 0)

            btnStart.Enabled = False
            btnBroadcast.Enabled = True
            btnStop.Enabled = True
        Else
            DestroyWindow(Me.hHwnd)

            btnBroadcast.Enabled = False
            btnStop.Enabled = False
        End If
    End Sub


    Private Sub ClosePreviewWindow()
        ' The driver is disconnected before its window is destroyed so the device is released
        ' first.
        SendMessage(Me.hHwnd, WM_CAP_DRIVER_DISCONNECT, Me.iDevice, 0)

        DestroyWindow(Me.hHwnd)
    End Sub

    Private Sub btnStart_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnStart.LinkClicked

        lblInstruction.Visible = False
        iDevice = lstDevices.SelectedIndex
        OpenPreviewWindow()

    End Sub

    Private Sub btnBroadcast_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnBroadcast.LinkClicked

        ' timerStop ends the session after its interval, while Timer1 performs the periodic frame
        ' capture.
        timerStop.Enabled = True
        Timer1.Enabled = True
        ' Only the first address for the host is used; if there is none, no browser opens but
        ' capture still runs.
        Dim h As Net.IPHostEntry = Net.Dns.GetHostByName(Net.Dns.GetHostName())
        If h.AddressList.Length > 0 Then
            Dim ip As String = h.AddressList(0).ToString()
            Process.Start("http://" & ip & ":7756/GoToApplication.aspx?AppID=00000000-0000-0000-0000-000000000000")
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try

            ' Grabs a frame without stopping preview and copies it to the clipboard, then reads it
            ' back, so the clipboard contents are replaced on every tick.
            SendMessage(Me.hHwnd, GRAB_FRAME_NOSTOP, 0, 0)
            SendMessage(Me.hHwnd, WM_CAP_EDIT_COPY, 0, 0)
            Dim frame As Image
            Dim data As IDataObject

            data = Clipboard.GetDataObject()
            If data.GetDataPresent(GetType(System.Drawing.Bitmap)) Then

                frame = CType(data.GetData(GetType(System.Drawing.Bitmap)), Image)
                ' The clipboard image is copied, then drawn with bicubic interpolation onto a
                ' 24-bit 240x180 canvas, so a 640x480 frame shrinks by 8/3 on each axis.
                Dim frameCopy As Bitmap = New Bitmap(frame)
                Dim scaledBitmap As Bitmap
                scaledBitmap = New Bitmap(240, 180, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                Dim g As Graphics = Graphics.FromImage(scaledBitmap)
                g.InterpolationMode = Drawing2D.InterpolationMode.Bicubic
                g.DrawImage(frameCopy, 0, 0, 240, 180)
                g.Dispose()
                frameCopy.Dispose()
                frame.Dispose()

                ' Fixed file name, so each tick overwrites the previous JPEG.
                scaledBitmap.Save(DirApp.ToString() + "/" + "cap.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                scaledBitmap.Dispose()

                data = Nothing

            End If

            ' The recording indicator is shown even when the clipboard held no bitmap; any
            ' exception in the tick is swallowed so later ticks still run.
            btnRecOn.Visible = True
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnStop_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles btnStop.LinkClicked
        lblInstruction.Visible = False
        ClosePreviewWindow()

        btnBroadcast.Enabled = False
        btnStop.Enabled = False
        btnStart.Enabled = True
        Timer1.Stop()
        btnRecOn.Visible = False
    End Sub

    Private Sub btnRecOn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Panel5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel5.MouseClick

        ' Hides the form without closing it; the tray menu's open item shows it again.
        Me.Hide()

    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint

        ' The tray icon is made visible whenever Panel5 paints.
        NotifyIcon1.Visible = True

    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show()
        End If

    End Sub


    Private Sub ApriProgrammaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApriProgrammaToolStripMenuItem.Click
        ContextMenuStrip1.Hide()
        Me.Show()
    End Sub

    Private Sub StopAllarmeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopAllarmeToolStripMenuItem.Click
        ' Reuses the Stop handler; the event args are Nothing, which that handler never reads.
        btnStop_LinkClicked(sender, Nothing)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Try
            ' Frame capture is stopped before exit, and any error while stopping it is ignored.
            Timer1.Stop()

        Catch ex As Exception

        End Try

        ' Hiding the tray icon before Application.Exit removes it from the notification area at
        ' once.
        NotifyIcon1.Visible = False
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Same teardown as btnStop_LinkClicked, followed by a message box to the user.
    ''' </summary>
    Private Sub timerStop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerStop.Tick
        lblInstruction.Visible = False
        ClosePreviewWindow()

        btnBroadcast.Enabled = False
        btnStop.Enabled = False
        btnStart.Enabled = True
        Timer1.Stop()
        btnRecOn.Visible = False
        MessageBox.Show("This is a demo version - Please buy Selbedex full version", "DraleRa version - 3 minutes only!", MessageBoxButtons.OK)
    End Sub
End Class
