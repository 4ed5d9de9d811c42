Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports UT2Preview
Imports Xunit

' The jobs of the viewer, driven through the program's own default forms (My.Forms) as it joins them.
' All tests share those forms, so they stay in one collection and run one after another.
<Collection("forms")>
Public Class ViewerTests

    ''' <summary>
    ''' Each access hands back the program's default form instances, so every test drives the same
    ''' frmMain and frmMap objects until one is disposed, after which My.Forms creates a fresh
    ''' instance on the next access.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.UT2Preview.My.MyProject.MyForms
        Get
            Return Global.UT2Preview.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Showing the form first means handlers that read layout or scroll values run against a
    ''' visible window.
    ''' </summary>
    Private Shared Function MainForm() As frmMain
        Forms.frmMain.Show()
        Return Forms.frmMain
    End Function

    ' Calls a private handler or method of a form by reflection.
    Private Shared Sub Run(target As Object, method As String, ParamArray args() As Object)
        ' Only non-public instance methods are found; a misspelled or renamed handler leaves
        ' GetMethod returning Nothing and fails here with a null reference, and any exception the
        ' handler throws surfaces wrapped in a TargetInvocationException.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    Private Shared Function Pointer(x As Integer, y As Integer) As MouseEventArgs
        ' Only the location carries information; the button is None and clicks and wheel delta are
        ' zero.
        Return New MouseEventArgs(MouseButtons.None, 0, x, y, 0)
    End Function

    ' Writes a preview file as the loader reads it: a 32-bit PNG image, then records of x, y and text
    ' given as triples, then the offset of the first record; and loads it into the main form.
    Private Shared Sub LoadPreview(width As Integer, height As Integer, ParamArray records() As Object)
        Dim fileName = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".uti")
        ' The writer and stream are closed when the Using block ends, before the loader opens the
        ' file, so it reads complete, unlocked data.
        Using stream As New FileStream(fileName, FileMode.Create), writer As New BinaryWriter(stream), image As New Bitmap(width, height)
            image.Save(stream, ImageFormat.Png)
            ' The stream position after the PNG is its length, which is where the first record
            ' starts.
            Dim offset = CInt(stream.Position)
            ' Values are taken three at a time, so nine values give i = 0, 3 and 6; a count that
            ' is not a multiple of three runs past the end of the array.
            For i = 0 To records.Length - 1 Step 3
                writer.Write(CInt(records(i)))
                writer.Write(CInt(records(i + 1)))
                ' BinaryWriter stores each integer as four little-endian bytes and the string with
                ' a length prefix.
                writer.Write(CStr(records(i + 2)))
            Next
            ' Written last, this offset sits in the file's final four bytes, where it can be found
            ' without scanning the records.
            writer.Write(offset)
        End Using
        Run(MainForm(), "loadBitmapToPreview", fileName)
    End Sub

    <Fact>
    Public Sub StartCreatesTheDefaultMainFormWithItsResources()
        Dim app As New Global.UT2Preview.My.MyApplication()
        ' The protected OnCreateMainForm is called directly, so no message loop is started.
        Run(app, "OnCreateMainForm")
        Dim form = MainForm()
        ' MainForm is protected on WindowsFormsApplicationBase, hence the reflection lookup.
        Assert.Same(form, GetType(ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app))
        Assert.Equal(New Size(800, 600), form.BackgroundImage.Size)
        Assert.Contains("Escape", form.Label1.Text)
        Assert.Equal(16, form.Icon.Width)
    End Sub

    <Fact>
    Public Sub LoadReadsTheRecordsInOrderAndShowsTheImageAtItsCentre()
        Dim form = MainForm()
        LoadPreview(40, 30, 5, 6, "first", 20, 25, "second", 30, 10, "third")
        Assert.Equal({"5 6 first", "20 25 second", "30 10 third"}, form.aircraftData.Select(Function(a) $"{a.x} {a.y} {a.toolTip}"))
        Assert.Equal(New Size(40, 30), form.pic_Preview.Size)

        LoadPreview(1064, 1027, 0, 0, "corner")
        ' The image is larger than the panel, so the loader scrolls it, and both scroll values
        ' must come out at 250.
        Assert.Equal(250, form.pnl_Preview.HorizontalScroll.Value)
        Assert.Equal(250, form.pnl_Preview.VerticalScroll.Value)

        Dim loaded = form.aircraftData
        ' A missing file must leave the earlier records, the same list object, and the picture
        ' size as they were, and must not throw.
        Run(form, "loadBitmapToPreview", Path.Combine(Path.GetTempPath(), "no such preview.uti"))
        Assert.Same(loaded, form.aircraftData)
        Assert.Equal(New Size(1064, 1027), form.pic_Preview.Size)
    End Sub

    <Fact>
    Public Sub PointingTellsTheNearestAircraftWithinTenPixels()
        Dim form = MainForm()
        form.aircraftData = Nothing
        ' Tooltips left by earlier tests on the shared form are cleared so the empty result below
        ' means no aircraft was found.
        form.tt_Aircraft.RemoveAll()
        Run(form, "pic_Preview_MouseMove", form.pic_Preview, Pointer(5, 6))
        Assert.Equal("", form.tt_Aircraft.GetToolTip(form.pic_Preview))

        LoadPreview(60, 40, 5, 6, "first", 20, 25, "second", 28, 25, "third")
        ' Records sit at (5,6), (20,25) and (28,25); (8,6) is 3 from the first record.
        Run(form, "pic_Preview_MouseMove", form.pic_Preview, Pointer(8, 6))
        Assert.Equal("first", form.tt_Aircraft.GetToolTip(form.pic_Preview))
        Assert.Equal("Flight Information", form.tt_Aircraft.ToolTipTitle)
        ' From (26,25) the third record is 2 away and the second is 6, so the nearer one wins.
        Run(form, "pic_Preview_MouseMove", form.pic_Preview, Pointer(26, 25))
        Assert.Equal("third", form.tt_Aircraft.GetToolTip(form.pic_Preview))
        Run(form, "pic_Preview_MouseMove", form.pic_Preview, Pointer(22, 25))
        Assert.Equal("second", form.tt_Aircraft.GetToolTip(form.pic_Preview))
        ' The nearest record, (28,25), is 22 across and 20 down from (50,5), well beyond ten
        ' pixels, so no tooltip is set.
        Run(form, "pic_Preview_MouseMove", form.pic_Preview, Pointer(50, 5))
        Assert.Equal("", form.tt_Aircraft.GetToolTip(form.pic_Preview))
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheMapCentredOrFullScreenOnlyOnce()
        Dim form = MainForm(), map = Forms.frmMap
        Dim bounds = Screen.PrimaryScreen.Bounds
        LoadPreview(40, 30, 5, 6, "first")
        Run(form, "pic_Preview_MouseDoubleClick", form.pic_Preview, Pointer(1, 1))
        Assert.True(map.Visible)
        Assert.Same(form.pic_Preview.Image, map.pic_Map.Image)
        ' On a 1920 by 1080 screen this is ((1920-40)\2, (1080-30)\2) = (940, 525), using integer
        ' division.
        Assert.Equal(New Rectangle((bounds.Width - 40) \ 2, (bounds.Height - 30) \ 2, 40, 30), map.pnl_Map.Bounds)

        LoadPreview(bounds.Width + 2, 30, 5, 6, "wide")
        Run(form, "pic_Preview_MouseDoubleClick", form.pic_Preview, Pointer(1, 1))
        ' The map is still open, so this double-click must not reload it; the width stays 40
        ' although the new image is wider than the screen.
        Assert.Equal(40, map.pic_Map.Width)

        map.Hide()
        form.mapShown = 0
        ' With the map hidden and mapShown back at 0, a double-click opens it again, and an image
        ' wider than the screen makes the panel fill the whole screen.
        Run(form, "pic_Preview_MouseDoubleClick", form.pic_Preview, Pointer(1, 1))
        Assert.Equal(New Rectangle(0, 0, bounds.Width, bounds.Height), map.pnl_Map.Bounds)
        map.Hide()
        ' Resetting leaves the shared map closed for later tests.
        form.mapShown = 0
    End Sub

    <Fact>
    Public Sub PointingOnTheMapTellsTheMainFormsAircraft()
        Dim map = Forms.frmMap
        LoadPreview(40, 30, 30, 5, "first")
        ' The map has no records of its own; it answers from the main form's list, and (31,6) is
        ' under two pixels from (30,5).
        Run(map, "pic_Map_MouseMove", map.pic_Map, Pointer(31, 6))
        Assert.Equal("first", map.tt_Aircraft.GetToolTip(map.pic_Map))
        Assert.Equal("Flight Information", map.tt_Aircraft.ToolTipTitle)
        Run(map, "pic_Map_MouseMove", map.pic_Map, Pointer(5, 25))
        Assert.Equal("", map.tt_Aircraft.GetToolTip(map.pic_Map))
    End Sub

    <Fact>
    Public Sub DoubleClickOrEscapeClosesTheMapSoItOpensAgain()
        Dim form = MainForm(), map = Forms.frmMap
        LoadPreview(40, 30, 5, 6, "first")
        form.mapShown = 0
        Dim closers As Action() = {Sub() Run(map, "pic_Map_MouseDoubleClick", map.pic_Map, Pointer(1, 1)),
                                   Sub() Run(map, "frmMap_KeyDown", map, New KeyEventArgs(Keys.Escape))}
        For Each close In closers
            Run(form, "pic_Preview_MouseDoubleClick", form.pic_Preview, Pointer(1, 1))
            ' Enter is sent to show that only Escape closes the map.
            Run(map, "frmMap_KeyDown", map, New KeyEventArgs(Keys.Enter))
            Assert.True(map.Visible)
            close()
            Assert.False(map.Visible)
            ' Closing must reset the main form's counter to 0, or the loop's second double-click
            ' would not reopen the map.
            Assert.Equal(0, form.mapShown)
        Next
    End Sub

    <Fact>
    Public Sub WindowButtonsShowTheirStatesMinimizeAndClose()
        Dim form = MainForm()
        For Each picture In {form.pic_FormButtonClose, form.pic_FormButtonMinimize}
            For Each handlerAndImage In {"MouseEnter _Highlight", "MouseDown _Down", "MouseUp _Highlight", "MouseLeave "}
                Dim parts = handlerAndImage.Split(" "c)
                ' Handler names are built as the button's name, an underscore and the event, for
                ' example pic_FormButtonClose_MouseEnter.
                Run(form, picture.Name & "_" & parts(0), picture, Pointer(1, 1))
                ' MouseLeave has an empty suffix, so it expects the plain FormButton or
                ' MinimizeButton art.
                Dim art = If(picture Is form.pic_FormButtonClose, "FormButton", "MinimizeButton") & parts(1)
                Dim expected = CType(Global.UT2Preview.My.Resources.ResourceManager.GetObject(art), Bitmap)
                ' A fresh resource bitmap is a separate object, so one sample pixel is compared
                ' instead of references.
                Assert.Equal(expected.GetPixel(1, 1), CType(picture.Image, Bitmap).GetPixel(1, 1))
            Next
        Next

        Run(form, "pic_FormButtonClose_Click", form.pic_FormButtonClose, EventArgs.Empty)
        ' Closing a shown, non-modal form disposes it.
        Assert.True(form.IsDisposed)
        ' Xvfb has no window manager to minimize a shown window: the next default instance is not shown yet.
        form = Forms.frmMain
        Run(form, "pic_FormButtonMinimize_Click", form.pic_FormButtonMinimize, EventArgs.Empty)
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        ' Restoring Normal keeps the new shared instance usable by later tests.
        form.WindowState = FormWindowState.Normal
    End Sub
End Class
