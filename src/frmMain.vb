' A borderless main window loads a preview file, reads its point records and shows its bitmap in a
' scrolling panel. Moving the mouse over the image finds the nearest record within 10 pixels and
' shows its text as a tooltip. Double-clicking opens the default map form full-screen, showing the
' same image object. mapShown is set when the map opens, and it decides whether loading a new file
' may dispose the old image. Custom picture-box buttons swap their images on mouse events, and
' dragging the form body moves the window.
Imports System.Runtime.InteropServices

Public Class frmMain
    'Drag form
    Public Declare Auto Sub ReleaseCapture Lib "user32" Alias "ReleaseCapture" ()
    ''' <summary>
    ''' Used by frmMain_MouseMove. After ReleaseCapture, sending WM_NCLBUTTONDOWN with HTCAPTION
    ''' makes Windows act as if the caption bar was pressed, so the system moves the borderless
    ''' window.
    ''' </summary>
    Public Declare Auto Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = &H2
    
    'Map shown (1) or hidden (0)
    Public mapShown As Integer = 0

    ''' <summary>
    ''' This stays Nothing until loadBitmapToPreview creates it. A MouseMove before any load throws
    ''' NullReferenceException on Count, and the handler swallows that exception.
    ''' </summary>
    Public aircraftData As List(Of previewData)

#Region "Exit Button"
    ''' <summary>
    ''' In both button groups, pressing shows the Down image, entering and releasing show Highlight
    ''' (the cursor is still over the button), and leaving restores the plain image.
    ''' </summary>
    Private Sub pic_FormButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_FormButtonClose.Click
        Me.Close()
    End Sub

    Private Sub pic_FormButtonClose_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_FormButtonClose.MouseDown
        pic_FormButtonClose.Image = My.Resources.FormButton_Down
    End Sub

    Private Sub pic_FormButtonClose_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_FormButtonClose.MouseEnter
        pic_FormButtonClose.Image = My.Resources.FormButton_Highlight
    End Sub

    Private Sub pic_FormButtonClose_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_FormButtonClose.MouseLeave
        pic_FormButtonClose.Image = My.Resources.FormButton
    End Sub

    Private Sub pic_FormButtonClose_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_FormButtonClose.MouseUp
        pic_FormButtonClose.Image = My.Resources.FormButton_Highlight
    End Sub

    Private Sub pic_FormButtonMinimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_FormButtonMinimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub pic_FormButtonMinimize_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_FormButtonMinimize.MouseDown
        pic_FormButtonMinimize.Image = My.Resources.MinimizeButton_Down
    End Sub
    Private Sub pic_FormButtonMinimize_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_FormButtonMinimize.MouseEnter
        pic_FormButtonMinimize.Image = My.Resources.MinimizeButton_Highlight
    End Sub
    Private Sub pic_FormButtonMinimize_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_FormButtonMinimize.MouseLeave
        pic_FormButtonMinimize.Image = My.Resources.MinimizeButton
    End Sub
    Private Sub pic_FormButtonMinimize_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_FormButtonMinimize.MouseUp
        pic_FormButtonMinimize.Image = My.Resources.MinimizeButton_Highlight
    End Sub
#End Region

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackgroundImage = My.Resources.MainInterface

    End Sub


    Private Sub pic_Preview_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Preview.MouseDoubleClick
        ' mapShown is set to 1 here and back to 0 when the map closes, so a double-click opens the
        ' full-screen map only while it is hidden.
        If mapShown = 0 Then
            mapShown = 1

            'Display the Map
            Dim nextForm As frmMap = My.Forms.frmMap
            ' My.Forms returns the default instance, so each double-click reuses the same frmMap
            ' object and resizes it to the primary screen bounds.
            nextForm.Left = 0
            nextForm.Top = 0
            nextForm.Width = Screen.PrimaryScreen.Bounds.Width
            nextForm.Height = Screen.PrimaryScreen.Bounds.Height

            'Change Map bitmap to Preview image
            With nextForm.pic_Map
                ' The map is given the same Image reference as the preview, not a copy. This is
                ' why loadBitmapToPreview must not dispose it while the map is open.
                .Image = pic_Preview.Image
                .Size = pic_Preview.Size
            End With

            'Resize the Panel
            With nextForm
                ' A map wider or taller than the screen gets a full-screen
                ' panel, otherwise the panel is centered. Example: a 1000-wide map on a 1920
                ' screen gets Left = 960 - 500 = 460.
                If .pic_Map.Width > .Width Or .pic_Map.Height > .Height Then
                    .pnl_Map.Left = 0
                    .pnl_Map.Top = 0
                    .pnl_Map.Width = Screen.PrimaryScreen.Bounds.Width
                    .pnl_Map.Height = Screen.PrimaryScreen.Bounds.Height
                Else
                    ' CInt rounds halves to even. A 1001-wide map on a 1920 screen gives 960 -
                    ' 500.5 = 459.5, which becomes 460.
                    .pnl_Map.Left = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2) - (.pic_Map.Width / 2))
                    .pnl_Map.Top = CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2) - (.pic_Map.Height / 2))
                    .pnl_Map.Width = .pic_Map.Width
                    .pnl_Map.Height = .pic_Map.Height
                End If

                'Display Form
                .Show()

            End With
        End If
    End Sub

    Private Sub pic_Preview_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Preview.MouseMove

        Try
            ' 9999 only has to be larger than the 10-pixel limit, so the first record in range
            ' always replaces it.
            Dim nearestDistance As Single = 9999
            Dim nearestAircraft As New previewData
            Dim tt_Title As String = String.Empty
            Dim tt_Text As String = String.Empty

            Dim nearestAircraftExists As Boolean = False

            If aircraftData.Count > 0 Then
                For Each aircraft As previewData In aircraftData
                    ' This is the straight-line distance from the cursor, in pic_Preview
                    ' coordinates, to the record. Example: cursor (105,203) and record (102,199)
                    ' give sqrt(9+16) = 5.
                    Dim aircraftDistance As Single = CSng(Math.Abs(Math.Sqrt((e.Location.X - aircraft.x) ^ 2 + (e.Location.Y - aircraft.y) ^ 2)))

                    ' Only aircraft within 10 pixels qualify. nearestDistance keeps the exact
                    ' distance, so after a hit at 3.4, a later one at 3.2 still wins.
                    If aircraftDistance < nearestDistance And aircraftDistance < 10 Then
                        nearestDistance = aircraftDistance
                        nearestAircraft = aircraft
                        nearestAircraftExists = True
                    End If
                Next aircraft

                If nearestAircraftExists Then
                    tt_Title = "Flight Information"
                    tt_Text = nearestAircraft.toolTip

                    ' The tooltip is rebuilt only when the text changes. Moving around within the
                    ' same aircraft does not reset it on every event. AutoPopDelay keeps it up for
                    ' 10000 ms.
                    If tt_Aircraft.GetToolTip(pic_Preview) <> tt_Text Then
                        tt_Aircraft.RemoveAll()
                        tt_Aircraft.ToolTipTitle = tt_Title
                        tt_Aircraft.AutoPopDelay = 10000
                        tt_Aircraft.SetToolTip(pic_Preview, tt_Text)

                    End If
                Else
                    ' With no record in range the tooltip is cleared. If the list is empty, this
                    ' whole block is skipped and any current tooltip stays.
                    tt_Aircraft.RemoveAll()
                End If
            End If
        Catch ex As NullReferenceException
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ultimate Traffic 2 Traffic Preview")
        End Try
        
    End Sub


    ''' <summary>
    ''' Does nothing if the file is missing. The same path is read twice: first by a BinaryReader
    ''' for the records, then by the Bitmap constructor for the image.
    ''' </summary>
    Private Sub loadBitmapToPreview(ByVal FileName As String)
        
        'Check if file exists
        If My.Computer.FileSystem.FileExists(FileName) Then

            Dim FStream As IO.FileStream = Nothing
            Dim FReader As IO.BinaryReader
            Dim RecordPosition As Integer

            Try
                'Open file and reader
                FStream = New IO.FileStream(FileName, IO.FileMode.Open)
                FReader = New IO.BinaryReader(FStream)

                'Clear previous aircraft data
                aircraftData = Nothing
                ' If a read fails later, this list keeps only the records read before the error.
                aircraftData = New List(Of previewData)

                'Seek to the beginning of the index
                RecordPosition = CInt(FReader.BaseStream.Length - 4)
                FReader.BaseStream.Seek(RecordPosition, IO.SeekOrigin.Begin)

                'Seek to the data section
                RecordPosition = FReader.ReadInt32
                FReader.BaseStream.Seek(RecordPosition, IO.SeekOrigin.Begin)

                'Read until end of the data section
                Do
                    ' Each record is two Int32 coordinates and a length-prefixed string. Because
                    ' this is a Do…Loop Until, at least one record is read. Reading stops once the
                    ' position reaches the 4-byte offset at the end.
                    Dim aircraft As New previewData
                    aircraft.x = FReader.ReadInt32
                    aircraft.y = FReader.ReadInt32
                    aircraft.toolTip = FReader.ReadString
                    aircraftData.Add(aircraft)
                Loop Until FReader.BaseStream.Position >= FReader.BaseStream.Length - 4

                'Close the reader
                FReader.Close()
                FStream.Close()

                'Load Data
                ' Free the old image, unless the open map still shows it.
                If pic_Preview.Image IsNot Nothing And mapShown = 0 Then pic_Preview.Image.Dispose()
                pic_Preview.Image = New Bitmap(FileName)
                pic_Preview.Size = pic_Preview.Image.Size


                'Scroll to the center of the image
                If pic_Preview.Image.Size.Height > pnl_Preview.Height Then pnl_Preview.VerticalScroll.Value = CInt((pic_Preview.Image.Size.Height / 2) - (pnl_Preview.Height / 2))
                ' This centers the scroll position. Example: a 2000-wide image in an 800-wide
                ' panel scrolls to 1000 - 400 = 600.
                If pic_Preview.Image.Size.Width > pnl_Preview.Width Then pnl_Preview.HorizontalScroll.Value = CInt((pic_Preview.Image.Size.Width / 2) - (pnl_Preview.Width / 2))

            Catch ex As IO.IOException
                MsgBox("Requested file already loaded.")
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' This closes the stream on every error path. After a successful read it closes an
                ' already closed stream, which FileStream permits.
                If FStream IsNot Nothing Then FStream.Close()
            End Try
        End If
    End Sub

    Private Sub btn_LoadPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_LoadPreview.Click


        With utiFileDialog
            ' The dialog opens in the application folder and lists only .uti files. Loading is
            ' triggered from FileOk, so cancelling loads nothing.
            .InitialDirectory = Application.StartupPath
            .Filter = "UT2 Traffic Preview Files|*.uti"
            .ShowDialog()
        End With

    End Sub

    Private Sub utiFileDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles utiFileDialog.FileOk
        loadBitmapToPreview(utiFileDialog.FileName)
    End Sub

    Private Sub frmMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' This fires only for presses on the form surface itself. Child controls receive their own
        ' MouseMove events, so dragging them does not move the window.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Call ReleaseCapture()
            Call SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
End Class
