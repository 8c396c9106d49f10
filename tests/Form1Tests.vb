Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports NPOI.HSSF.UserModel

''' <summary>
''' Drives Form1 as a user would: its buttons are clicked, and its modal dialogs are answered from a
''' timer that ticks inside the dialog's modal loop.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The form under test is shown in the constructor and closed in Dispose, and xUnit builds a
    ''' new instance of this class for every test.
    ''' </summary>
    Private ReadOnly form As EDL2Gema_2021.Form1
    ' One folder for all runs: the file dialog starts in the folder it last showed, which must exist.
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "EDL2Gema2021.Tests")

    ''' <summary>
    ''' Five events at 25 fps: event 3 lies on track B, and event 5 runs from 00:00:40:00 to
    ''' 00:00:40:00, so it has no length; the tests expect only events 1, 2, 4 and 5 in the full
    ''' list.
    ''' </summary>
    Private Shared ReadOnly Sample As String() = {
        "TITLE: SAMPLE",
        "FCM: NON-DROP FRAME",
        "",
        "000001  AX       V     C        00:00:10:00 00:00:12:05 01:00:00:00 01:00:02:05",
        "*FROM CLIP NAME:  Interview_A.mov",
        "000002  AX       A1    C        00:00:20:00 00:00:21:24 01:00:02:05 01:00:04:04",
        "*FROM CLIP NAME:  Music.wav",
        "000003  BL       B     C        00:00:00:00 00:00:01:00 01:00:04:04 01:00:05:04",
        "*FROM CLIP NAME:  Other.mov",
        "000004  AX       V     C        00:00:30:00 00:00:31:00 01:00:05:04 01:00:06:04",
        "*FROM CLIP NAME:  Interview_A.mov",
        "000005  AX       V     C        00:00:40:00 00:00:40:00 01:00:06:04 01:00:06:04",
        "*FROM CLIP NAME:  Still.mov"}

    Public Sub New()
        ' Every test runs under German culture, where the decimal separator is a comma, so
        ' culture-dependent formatting in Form1 is exercised with other than invariant settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Directory.CreateDirectory(folder)
        ' Files left by earlier runs are removed, because the workbook test finds its output with
        ' a wildcard and needs exactly one match.
        Array.ForEach(Directory.GetFiles(folder), AddressOf File.Delete)
        form = New EDL2Gema_2021.Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
    End Sub

    ''' <summary>Does what a user would do in the next modal dialog.</summary>
    Private Shared Sub Answer(action As Action(Of Form))
        ' The timer ticks on the UI thread and is still dispatched while a modal dialog pumps
        ' messages, so the action runs inside ShowDialog; Answer must be called before the click
        ' that opens the dialog, since that click blocks until the dialog closes.
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                   ' Until a modal form is open, the timer keeps polling every 200
                                   ' ms.
                                   If dialog Is Nothing Then Return
                                   ' Stopped before the action, so the same dialog is not answered
                                   ' twice.
                                   timer.Stop()
                                   action(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Types a file name into the next file dialog and accepts it.</summary>
    Private Shared Sub AnswerFile(fileName As String)
        Answer(Sub(dialog)
                   ' The file name box is taken as the topmost direct child whose type is exactly
                   ' ComboBox, which skips subclasses; the accept button then confirms the typed
                   ' name.
                   dialog.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First().Text = fileName
                   CType(dialog.AcceptButton, Button).PerformClick()
               End Sub)
    End Sub

    Private Function Open(lines As String()) As String
        ' The dot inside the name matters: the workbook test expects the saved file as
        ' cut_v1__..._Lists.xls, while the sheet headers keep cut.v1.
        Dim edl = Path.Combine(folder, "cut.v1.edl")
        File.WriteAllLines(edl, lines)
        AnswerFile(edl)
        ' This blocks until the answer queued just above has closed the file dialog, so the lists
        ' are filled when the path is returned.
        form.Button1.PerformClick()
        Return edl
    End Function

    Private Shared Function Rows(list As ListView) As String()
        ' Each item becomes its first Columns.Count subitems joined with semicolons, and any
        ' subitems past the visible columns are ignored; the CSV and workbook tests compare
        ' against this same form.
        Return list.Items.Cast(Of ListViewItem).Select(Function(item) String.Join(";", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(list.Columns.Count).Select(Function(s) s.Text))).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsWindowWithIconAndImages()
        Assert.True(form.Visible)
        Assert.Equal(Color.FromArgb(128, 128, 128), form.Icon.ToBitmap().GetPixel(16, 16))
        Assert.All({form.Button1, form.Button4, form.Button5, form.CheckBox1, form.ShortLongList}, Sub(b) Assert.NotNull(b.Image))
        Assert.NotNull(form.PictureBox2.Image)
    End Sub

    <Fact>
    Public Sub OpenListsCutEventsAndClips()
        Dim edl = Open(Sample)
        Assert.Equal(edl, form.FilenameEDL.Text)
        Assert.Equal("25", form.Label1.Text)
        ' With CheckBox1 checked, each duration gets one extra frame. For example, event 1 runs
        ' from 00:00:10:00 to 00:00:12:05, which is 2 s 5 f, and plus one frame gives 00:00:02:06;
        ' zero-length event 5 gets 00:00:00:01.
        Assert.Equal({
            "000001;Interview_A.mov;V;C;00:00:10:00;00:00:12:05;01:00:00:00;01:00:02:05;00:00:02:06",
            "000002;Music.wav;A1;C;00:00:20:00;00:00:21:24;01:00:02:05;01:00:04:04;00:00:02:00",
            "000004;Interview_A.mov;V;C;00:00:30:00;00:00:31:00;01:00:05:04;01:00:06:04;00:00:01:01",
            "000005;Still.mov;V;C;00:00:40:00;00:00:40:00;01:00:06:04;01:00:06:04;00:00:00:01"}, Rows(form.FullList))
        ' Durations add up per clip and edits are counted: Interview_A.mov has 02:06 plus 01:01,
        ' which gives 00:00:03:07 over 2 edits.
        Assert.Equal({"Interview_A.mov;00:00:03:07;2", "Music.wav;00:00:02:00;1", "Still.mov;00:00:00:01;1"}, Rows(form.SmallList))
    End Sub

    <Fact>
    Public Sub CancelledOpenKeepsTheLists()
        Open(Sample)
        Answer(Sub(dialog) dialog.CancelButton.PerformClick())
        form.Button1.PerformClick()
        Assert.Equal(4, form.FullList.Items.Count)
    End Sub

    <Fact>
    Public Sub ChosenRateShowsAndServesTheNextRebuild()
        Open(Sample)
        ' OnClick is protected, so it is called through reflection to raise Label1's Click event,
        ' which should drop down the FPS box.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.Label1, {EventArgs.Empty})
        Assert.True(form.FPS.DroppedDown)
        form.FPS.SelectedItem = "30"
        Assert.Equal("30", form.Label1.Text)
        Assert.Equal("00:00:02:06", form.FullList.Items(0).SubItems(8).Text)
        ' Opening again rebuilds the lists; 30 stays chosen while it is above every frame value.
        Open(Sample)
        Assert.Equal("30", form.Label1.Text)
        Assert.Equal("00:00:02:06", form.FullList.Items(0).SubItems(8).Text)
        Assert.Equal("00:00:02:00", form.FullList.Items(1).SubItems(8).Text)
    End Sub

    <Fact>
    Public Sub TcModelPlusZeroDropsTheExtraFrameAndZeroLengthEvents()
        Open(Sample)
        Dim image = form.CheckBox1.Image
        form.CheckBox1.Checked = False
        Assert.NotSame(image, form.CheckBox1.Image)
        Assert.StartsWith("TC Calculation Model +0:", form.ToolTip1.GetToolTip(form.CheckBox1))
        ' Without the extra frame, 02:06 becomes 02:05, 02:00 becomes 01:24 and 01:01 becomes
        ' 01:00, and the zero-length Still.mov event disappears, which leaves three rows.
        Assert.Equal({"00:00:02:05", "00:00:01:24", "00:00:01:00"}, form.FullList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(8).Text))
        ' Interview_A.mov now totals 02:05 plus 01:00, which gives 00:00:03:05, and Still.mov is
        ' no longer listed.
        Assert.Equal({"Interview_A.mov;00:00:03:05;2", "Music.wav;00:00:01:24;1"}, Rows(form.SmallList))
    End Sub

    <Fact>
    Public Sub ShortLongListShowsTheOtherList()
        Dim image = form.ShortLongList.Image
        form.ShortLongList.Checked = False
        Assert.True(form.SmallList.Visible)
        Assert.False(form.FullList.Visible)
        Assert.NotSame(image, form.ShortLongList.Image)
        Assert.StartsWith("Small list:", form.ToolTip1.GetToolTip(form.ShortLongList))
    End Sub

    <Fact>
    Public Sub CommentLinesNameTheClipAndOtherTracksKeepTheirs()
        Open({"000001  AX       V     C        00:00:01:00 00:00:02:24 01:00:00:00 01:00:01:24",
              "*FROM CLIP NAME:  A.mov",
              "*TO CLIP NAME:  A_to.mov",
              "*SOURCE FILE: A_source.mov",
              "* (NULL)",
              "*LOC: 01:00:00:10 RED MARKER",
              "000002  AX       B     C        00:00:01:00 00:00:02:00 01:00:01:24 01:00:02:24",
              "*FROM CLIP NAME:  B.mov",
              "000003  AX       A2    C        00:00:01:00 00:00:02:00 01:00:02:24 01:00:03:24"})
        ' Only two rows are expected, because the B-track event is absent. The FROM, TO, SOURCE
        ' FILE and LOC lines are joined with " / " in the name column, "* (NULL)" adds nothing,
        ' and the A2 event has no comment lines, so it keeps AX there.
        Assert.Equal({"A.mov / A_to.mov / A_source.mov / LOC: 01:00:00:10 RED MARKER", "AX"}, form.FullList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
    End Sub

    <Fact>
    Public Sub CsvExportsTheVisibleList()
        Open(Sample)
        Dim csv = Path.Combine(folder, "full.csv")
        AnswerFile(csv)
        ' Button4 writes the visible list with one header line and then semicolon-separated rows
        ' that must equal Rows.
        form.Button4.PerformClick()
        Dim lines = File.ReadAllLines(csv)
        Assert.Equal("ID;Clip Name;Track;Type;Source IN;Source OUT;PGM IN;PGM OUT;DUR", lines(0))
        Assert.Equal(Rows(form.FullList), lines.Skip(1))

        ' With the small list showing, the same button writes that list under its own header.
        form.ShortLongList.Checked = False
        csv = Path.Combine(folder, "short.csv")
        AnswerFile(csv)
        form.Button4.PerformClick()
        lines = File.ReadAllLines(csv)
        Assert.Equal("Clip Name;TOTAL DUR;total edits", lines(0))
        Assert.Equal(Rows(form.SmallList), lines.Skip(1))
    End Sub

    <Fact>
    Public Sub WorkbookHoldsBothListsBesideTheEdl()
        ' Form1 opens the template beside the program it runs in, here the test host.
        Dim template = Path.Combine(Application.StartupPath, "List_PRESET.xls")
        ' Copied from the test output folder only when the startup folder lacks the file.
        If Not File.Exists(template) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "List_PRESET.xls"), template)
        ' A thousand more events, each with its own clip, so that both lists pass 1000 rows.
        Open(Sample.Concat(Enumerable.Range(6, 1000).SelectMany(Function(n) {$"{n:000000}  AX       A1    C        00:00:00:00 00:00:01:00 02:00:00:00 02:00:01:00", $"*FROM CLIP NAME:  Take{n}.wav"})).ToArray())
        ' Answers the question Button5 raises by clicking its No button.
        Answer(Sub(dialog) dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "No").PerformClick())
        form.Button5.PerformClick()
        Dim saved = Directory.GetFiles(folder, "cut_v1__*_Lists.xls").Single()
        Using stream = File.OpenRead(saved)
            Dim book As New HSSFWorkbook(stream)
            Dim shortSheet = book.GetSheetAt(0)
            ' Sheet 0 holds the small list, and its header carries the EDL name, the rate and
            ' KURZ.
            Assert.Equal("cut.v1 @25FPS (KURZ)", shortSheet.Header.Center)
            Assert.StartsWith("Stand vom: ", shortSheet.Footer.Center)
            Assert.Equal("Clip Name", shortSheet.GetRow(0).GetCell(0).StringCellValue)
            ' Row 0 is the header, so row 1 holds the first small list row; every cell reads as a
            ' string because Range.Value writes each item with CStr.
            Assert.Equal({"Interview_A.mov", "00:00:03:07", "2"}, shortSheet.GetRow(1).Cells.Select(Function(c) c.StringCellValue))
            Assert.Equal(Rows(form.SmallList).Last(), String.Join(";", shortSheet.GetRow(1003).Cells.Select(Function(c) c.StringCellValue)))
            ' The 1003 small list rows follow the header, so the last one sits at index 1003.
            Assert.Equal(1003, shortSheet.LastRowNum)
            Dim fullSheet = book.GetSheetAt(1)
            Assert.Equal("cut.v1 @25FPS (LANG)", fullSheet.Header.Center)
            Assert.Equal("DUR", fullSheet.GetRow(0).GetCell(8).StringCellValue)
            ' Sheet row 4 holds full list index 3, offset by one because of the header.
            Assert.Equal(Rows(form.FullList)(3), String.Join(";", fullSheet.GetRow(4).Cells.Select(Function(c) c.StringCellValue)))
            Assert.Equal(Rows(form.FullList).Last(), String.Join(";", fullSheet.GetRow(1004).Cells.Select(Function(c) c.StringCellValue)))
            Assert.Equal(1004, fullSheet.LastRowNum)
        End Using
    End Sub

End Class
