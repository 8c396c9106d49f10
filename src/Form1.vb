' Loads an edit decision list text file, turns its video and audio events into rows of a detailed
' list and a per-clip summary, and exports either list as semicolon-separated text or both into an
' Excel workbook built from a template. Button1_Click reads the file into EDL and LOS, then
' RefreshList does all parsing: a first pass guesses the frame rate from the highest frame digits,
' a second pass fills FullList and attaches comment lines to the latest row, and a last pass folds
' FullList into SmallList by clip name. Label1.Text holds the frame rate every timecode
' calculation reads, and FPS_SelectedIndexChanged keeps it in step with the FPS combo box.
' CheckBox1 chooses whether a duration counts the OUT frame, and toggling it rebuilds the lists;
' the export handlers read the lists as they stand.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports Microsoft.Office.Interop

Public Class Form1

    ''' <summary>
    ''' Whole EDL text with its lines separated by vbNewLine; Nothing until a file is opened.
    ''' </summary>
    Dim EDL As String = Nothing
    ''' <summary>
    ''' The same text split into lines; RefreshList's event and summary passes walk this array,
    ''' while its frame-rate pass splits EDL again.
    ''' </summary>
    Dim LOS() As String
    ''' <summary>
    ''' Largest source frame number found by RefreshList's first pass; reset to 0 at the start of
    ''' each refresh.
    ''' </summary>
    Public HighestFFValue As Integer = 0
    ''' <summary>
    ''' True while RefreshList builds FullList, so CheckBox1's handler does not start a nested
    ''' refresh.
    ''' </summary>
    Dim isRefreshing As Boolean = False
    ''' <summary>
    ''' Reset to 0 by RandomColor when its count argument exceeds 100.
    ''' </summary>
    Dim counter As Integer = 0

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = My.Resources.Logo
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If OFD1.ShowDialog = Windows.Forms.DialogResult.OK Then
            'IN RICHTIGE ANZEIGE VERWANDERLN
            FilenameEDL.Text = OFD1.FileName
            ' The reader joins lines with "|||||"; swapping that marker for vbNewLine gives the
            ' single separator that the split below and RefreshList rely on.
            EDL = ReadWholeTextfile(OFD1.FileName)
            EDL = Replace(EDL, "|||||", vbNewLine)
            LOS = Split(EDL, vbNewLine)
            RefreshList()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds both lists. Order matters: the frame-rate pass may change FPS and therefore
    ''' Label1.Text before the event pass computes durations with it, and SmallList is built only
    ''' from the finished FullList.
    ''' </summary>
    Sub RefreshList()
        FullList.Items.Clear()
        isRefreshing = True
        HighestFFValue = 0
        ' First pass: only lines starting with six digits are read, to find the highest frame
        ' number used in a source timecode.
        For Each Lined In Split(EDL, vbNewLine)
            If Lined Like "######* *   *:*:*:*" Then
                ' A slice that is not numeric or runs past the line's end throws, and the empty
                ' Catch lets that line contribute nothing.
                Try
                    ' All event fields sit at fixed offsets from four characters before "  C  ".
                    ' Source IN starts at TrackStart+15 and Source OUT at TrackStart+27, so
                    ' TrackStart+24 and TrackStart+36 are their two frame digits.
                    Dim TrackStart As Integer = Lined.IndexOf("  C  ") - 4
                    Dim SourceInFF As Integer = Lined.Substring(TrackStart + 6 + 9 + 9, 2)
                    Dim SourceOutFF As Integer = Lined.Substring(TrackStart + 6 + 9 + 11 + 1 + 9, 2)

                    If SourceInFF <> 0 Then
                        If SourceInFF > HighestFFValue Then HighestFFValue = SourceInFF
                    End If

                    If SourceOutFF <> 0 Then
                        If SourceOutFF > HighestFFValue Then HighestFFValue = SourceOutFF
                    End If

                Catch ex As Exception

                End Try
            End If
        Next


        ' With nothing selected in FPS, fall through to the guess below. Otherwise the chosen rate
        ' is kept when it exceeds every frame number seen, e.g. 25 chosen and highest frame 24;
        ' with 24 chosen and highest frame 24 the rate is guessed again.
        If FPS.SelectedIndex < 0 Then Else If CInt(FPS.SelectedItem.ToString) > HighestFFValue Then GoTo DoNotRepair
        ' Frame numbers run from 0 to rate - 1, so the highest one implies the rate: 24 gives 25
        ' fps, 23 gives 24, 25 or more gives 30. Below 23, FPS is left as it is. Setting
        ' SelectedItem fires FPS_SelectedIndexChanged, which updates Label1.Text.
        If HighestFFValue >= 25 Then FPS.SelectedItem = "30" Else If HighestFFValue >= 24 Then FPS.SelectedItem = "25" Else If HighestFFValue >= 23 Then FPS.SelectedItem = "24"
DoNotRepair:

        Dim newrow(10) As String
        ' True while the current event is one that is not listed, so its following comment lines
        ' are not attached to the previous row.
        Dim GottaSkip As Boolean = False


        ' LOS is Nothing before any file is opened, e.g. when CheckBox1 is toggled first.
        If LOS Is Nothing Then Exit Sub

        For Each Linez In LOS


            ' Only video events (" V     C") and audio events ("A" plus a digit and one more
            ' character) are listed; the ElseIf below drops other single-character tracks.
            If Linez Like "??????* V     C*:*:*:*:*:*" Or Linez Like "??????* A#?   C*:*:*:*:*:*" Then

                GottaSkip = False
                Dim TrackStart As Integer = Linez.IndexOf("  C  ") - 4
                newrow(0) = Linez.Substring(0, 6)
                ' The clip name is whatever lies between the ninth character and the track field,
                ' trailing spaces removed; comment lines may replace or extend it.
                newrow(1) = Linez.Substring(8, TrackStart - 8).TrimEnd(" "c)
                newrow(2) = Linez.Substring(TrackStart + 0, 6).TrimEnd(" "c) 'TRACK
                newrow(3) = Linez.Substring(TrackStart + 6, 9).TrimEnd(" "c) 'TYPE
                ' Each timecode is an 11-character hh:mm:ss:ff slice at a fixed offset from
                ' TrackStart: source at +15 and +27, program IN at +39 and program OUT at +51.
                newrow(4) = Linez.Substring(TrackStart + 6 + 9, 1 + 10) 'SOURCE IN
                newrow(5) = Linez.Substring(TrackStart + 6 + 9 + 11 + 1, 1 + 10) 'SOURCE OUT
                newrow(6) = Linez.Substring(TrackStart + 6 + 9 + 11 + 11 + 2, 1 + 10) 'PGM IN
                newrow(7) = Linez.Substring(TrackStart + 6 + 9 + 11 + 11 + 11 + 3, 1 + 10) 'PGM OUT
                ' Duration is taken from the program IN and OUT at the rate in Label1.Text;
                ' CheckState converts to True when checked, selecting the +1 model.
                newrow(8) = CalculateDuration(newrow(6), newrow(7), Label1.Text, CheckBox1.CheckState)
                ' A zero-length event, such as IN = OUT under the +0 model, is left out, and
                ' GottaSkip keeps its comment lines away from the previous row.
                If newrow(8) = "00:00:00:00" Then GottaSkip = True Else Dim listItem As New ListViewItem(newrow) : FullList.Items.Insert(FullList.Items.Count, listItem)

            ElseIf Linez Like "??????* ?     C*:*:*:*:*:*" Then
                GottaSkip = True

            ElseIf Linez Like "[*]*" And GottaSkip = False Then

                ' Comment lines add to the clip name of the row added last. FROM CLIP NAME
                ' replaces the name with the text from the 19th character on; TO CLIP NAME and
                ' SOURCE FILE append their text after " / " when a name already exists.
                If Linez.StartsWith("*FROM CLIP NAME:") Then
                    If Mid(Linez, 19, Linez.Length - 1).TrimEnd(" "c) <> "" Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text = Mid(Linez, 19, Linez.Length - 1).TrimEnd(" "c)
                ElseIf Linez.StartsWith("*TO CLIP NAME:") Then
                    If FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text <> Nothing Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += " / "
                    If Mid(Linez, 17, Linez.Length - 1).TrimEnd(" "c) <> "" Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += Mid(Linez, 17, Linez.Length - 1).TrimEnd(" "c)
                ElseIf Linez.StartsWith("*SOURCE FILE:") Then
                    If FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text <> Nothing Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += " / "
                    If Mid(Linez, 15, Linez.Length - 1).TrimEnd(" "c) <> "" Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += Mid(Linez, 15, Linez.Length - 1).TrimEnd(" "c)

                ElseIf Linez.StartsWith("*TITLE") Then
                    ' TITLE lines append everything after the asterisk with no separator.
                    If Mid(Linez, 2, Linez.Length - 1).TrimEnd(" "c) <> "" Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += Mid(Linez, 2, Linez.Length - 1).TrimEnd(" "c)

                ElseIf Linez.StartsWith("*") And Not Linez.Contains("(NULL)") And Not Linez.Contains("TO CLIP NAME:") And Not Linez.Contains("REPAIR") Then
                    ' Any other comment line is appended after " / " unless it contains (NULL), TO
                    ' CLIP NAME: or REPAIR.
                    If FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text <> Nothing Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += " / "
                    If Mid(Linez, 2, Linez.Length - 1).TrimEnd(" "c) <> "" Then FullList.Items(FullList.Items.Count - 1).SubItems.Item(1).Text += Mid(Linez, 2, Linez.Length - 1).TrimEnd(" "c)

                End If

            End If
        Next

        isRefreshing = False

        ' Last pass: SmallList gets one row per distinct clip name, with column 1 summing
        ' durations in milliseconds and column 2 counting edits; the loop after it turns those
        ' milliseconds into timecode.
        SmallList.Items.Clear()
        For Each item As ListViewItem In FullList.Items
            Dim already_exists As ListViewItem = ItemAlreadyExists(item)

            If already_exists Is Nothing Then
                'Item not found

                Dim lvi(2) As String
                lvi(0) = item.SubItems(1).Text
                ' Example at 25 fps: a duration of 00:00:01:12 is 1000 + 12 × 40 = 1480 ms.
                lvi(1) = ConvertTCtoMS(item.SubItems(8).Text, Label1.Text)
                lvi(2) = 1
                AddNewShortItem(lvi)

            Else
                'Update duration + Add 1 total edit
                already_exists.SubItems(1).Text = CLng(already_exists.SubItems(1).Text) + ConvertTCtoMS(item.SubItems(8).Text, Label1.Text)
                already_exists.SubItems(2).Text = CInt(already_exists.SubItems(2).Text) + 1

            End If

        Next

        For Each item As ListViewItem In SmallList.Items
            Dim h As Integer = 0
            Dim m As Integer = 0
            Dim s As Integer = 0
            Dim d As Integer = 0

            ' Column 1 still holds the summed milliseconds at this point.
            Dim ts As TimeSpan = TimeSpan.FromMilliseconds(item.SubItems(1).Text)

            ' TimeSpan's "hh" is the hours component, 0 to 23; whole days are not part of this
            ' text.
            h = ts.ToString("hh")
            m = ts.ToString("mm")
            s = ts.ToString("ss")
            Dim frametime_default As Double = (1000 / CDbl(Label1.Text))

            ' "fffffff" is the second's fraction in ten-millionths, so dividing by 10000 gives
            ' milliseconds. Mod binds after the division. Example at 25 fps (40 ms per frame): 480
            ' ms is frame 12. The summed durations already hold each event's extra frame of the +1
            ' model, so none is added here.
            d = Fix(CDbl(ts.ToString("fffffff")) / 10000) / frametime_default Mod CDbl(Label1.Text)
            ' Conversion to Integer rounds, so a fraction just under a second can reach the rate:
            ' at 24 fps, 999 ms / 41.67 ≈ 23.98 becomes 24 and is reset to frame 0.
            If d = CDbl(Label1.Text) Then d = 0
            item.SubItems(1).Text = Format(h, "00") & ":" & Format(m, "00") & ":" & Format(s, "00") & ":" & Format(d, "00")
        Next

    End Sub
    ''' <summary>
    ''' Each of the three channels is drawn from count up to 254 - count, since Next excludes its
    ''' upper bound; e.g. count 50 gives channels from 50 to 204. A new Random is created on every
    ''' call.
    ''' </summary>
    Public Function RandomColor(ByVal count As Integer) As Color
        If count > 100 Then counter = 0
        Dim rnd As New Random
        Return Color.FromArgb(rnd.Next(0 + count, 255 - count), rnd.Next(0 + count, 255 - count), rnd.Next(0 + count, 255 - count))
    End Function

    ''' <summary>
    ''' Linear search of SmallList for a row whose name in column 0 equals the FullList row's clip
    ''' name in column 1; returns Nothing when there is none.
    ''' </summary>
    Private Function ItemAlreadyExists(ByVal lvitem As ListViewItem) As ListViewItem
        For Each item As ListViewItem In SmallList.Items
            Dim str1 As String = item.SubItems(0).Text
            Dim str2 As String = lvitem.SubItems(1).Text

            If str1 = str2 Then
                Return item
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads hh:mm:ss:ff at fixed character positions; frames times the frame time are rounded to
    ''' whole milliseconds when stored in the Integer f, e.g. 23 frames at 24 fps give 958.
    ''' </summary>
    Function ConvertTCtoMS(ByVal TimecodeIN As String, ByVal FPS As Double) As Long
        Dim h As Integer = CInt(Mid(TimecodeIN, 1, 2)) * 60 * 60 * 1000
        Dim m As Integer = CInt(Mid(TimecodeIN, 4, 2)) * 60 * 1000
        Dim s As Integer = CInt(Mid(TimecodeIN, 7, 2)) * 1000
        Dim f As Integer = 0

        If CInt(Mid(TimecodeIN, 10, 2)) <> 0 Then f = CInt(Mid(TimecodeIN, 10, 2)) * (1000 / FPS)

        Dim Total As Long = h + m + s + f
        Return Total
    End Function

    ''' <summary>
    ''' Appends one SmallList row with image index 0 in the list's regular font style.
    ''' </summary>
    Sub AddNewShortItem(ByVal Audioinfo() As String)

        Dim lvi As ListViewItem = New ListViewItem(Audioinfo, 0)
        If SmallList.Items.Count Mod 2 = 0 Then
        End If
        lvi.Font = New Font(SmallList.Font, FontStyle.Regular)


        SmallList.Items.Insert(SmallList.Items.Count, lvi)


    End Sub

    ''' <summary>
    ''' Selects and scrolls to the first FullList row whose first column starts with the clicked
    ''' label's text (prefix search, sub-items excluded); any error is ignored.
    ''' </summary>
    Private Sub MyClickHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim aLabel As Label = CType(sender, Label)
        Try
            Dim lvi As ListViewItem = FullList.FindItemWithText(aLabel.Text, False, 0, True)
            If lvi IsNot Nothing Then
                FullList.SelectedItems.Clear()
                lvi.Selected = True
                lvi.Focused = True
                lvi.EnsureVisible()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches the duration model and rebuilds the lists so every duration is recalculated;
    ''' skipped while a refresh is running.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            CheckBox1.Image = My.Resources.ico_inoutequals1

            Me.ToolTip1.SetToolTip(CheckBox1, "TC Calculation Model +1:" & vbCrLf & "if IN = OUT then DUR = 1f" & vbCrLf & "Standard: TC +1")

            If isRefreshing = False Then RefreshList()
        Else
            CheckBox1.Image = My.Resources.ico_inoutequals0

            Me.ToolTip1.SetToolTip(CheckBox1, "TC Calculation Model +0:" & vbCrLf & "if IN = OUT then DUR = 0f" & vbCrLf & "Standard: TC +1")

            If isRefreshing = False Then RefreshList()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the rate label or its picture opens the FPS drop-down.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.Click, PictureBox2.Click
        FPS.DroppedDown = True
    End Sub

    Private Sub FPS_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FPS.SelectedIndexChanged
        ' This handler does not rebuild the lists, so existing rows keep the old rate until the
        ' next RefreshList.
        Label1.Text = FPS.SelectedItem.ToString
    End Sub

    ''' <summary>
    ''' Reads the file as UTF-8 without byte-order-mark detection and joins its lines with "|||||".
    ''' Leading empty lines are dropped, because an empty Zeile compares equal to Nothing and the
    ''' next line replaces it. Returns Nothing for an empty file or when reading throws.
    ''' </summary>
    Function ReadWholeTextfile(ByVal TXTPath As String) As String
        Try
            Dim Zeile As String = Nothing
            Dim SR As New StreamReader(TXTPath, System.Text.Encoding.UTF8, False)
            Do While SR.Peek <> -1
                Dim temp As String = SR.ReadLine
                If Zeile = Nothing Then Zeile = temp Else Zeile = Zeile & "|||||" & temp
            Loop
            SR.Close()
            Return Zeile
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Converts both timecodes to milliseconds, turns their difference into whole frames and
    ''' formats the result as hh:mm:ss:ff.
    ''' </summary>
    Function CalculateDuration(ByVal TimecodeIN As String, ByVal TimecodeOUT As String, ByVal FPS As Double, ByVal Add1Frame As Boolean) As String
        Dim h As Integer = CInt(Mid(TimecodeIN, 1, 2)) * 60 * 60 * 1000
        Dim m As Integer = CInt(Mid(TimecodeIN, 4, 2)) * 60 * 1000
        Dim s As Integer = CInt(Mid(TimecodeIN, 7, 2)) * 1000
        Dim f As Integer = 0

        If CInt(Mid(TimecodeIN, 10, 2)) <> 0 Then f = CInt(Mid(TimecodeIN, 10, 2)) * (1000 / FPS)

        Dim Total As Double = h + m + s + f

        Dim h2 As Integer = CInt(Mid(TimecodeOUT, 1, 2)) * 60 * 60 * 1000
        Dim m2 As Integer = CInt(Mid(TimecodeOUT, 4, 2)) * 60 * 1000
        Dim s2 As Integer = CInt(Mid(TimecodeOUT, 7, 2)) * 1000
        Dim f2 As Integer = 0

        If CInt(Mid(TimecodeOUT, 10, 2)) <> 0 Then f2 = CInt(Mid(TimecodeOUT, 10, 2)) * (1000 / FPS)

        ' Rounding the difference to whole frames removes the millisecond rounding in f and f2: at
        ' 24 fps, IN frame 0 and OUT frame 23 give 958 / 41.67 ≈ 22.99, which rounds to 23.
        Dim Total2 As Double = h2 + m2 + s2 + f2
        ' The duration is counted in whole frames, the extra frame included, before the split into
        ' hh:mm:ss:ff, so that a full second carries into the seconds.
        Dim finalresult As Double = Math.Round((Total2 - Total) / (1000 / FPS) + If(Add1Frame, 1, 0)) * (1000 / FPS)

        Dim h8 As Integer = 0
        Dim m8 As Integer = 0
        Dim s8 As Integer = 0
        Dim d8 As Integer = 0

        ' Example at 25 fps with +1: IN 00:00:10:00 and OUT 00:00:10:24 give 24 + 1 = 25 frames,
        ' which is 1000 ms, and the result is 00:00:01:00.
        Dim ts As TimeSpan = TimeSpan.FromMilliseconds(finalresult)

        h8 = ts.ToString("hh")
        m8 = ts.ToString("mm")
        s8 = ts.ToString("ss")
        Dim frametime_default As Double = 1000 / FPS


        ' Same frame extraction as in RefreshList: the fraction's milliseconds are divided by the
        ' frame time, then taken Mod the rate.
        d8 = Fix(CDbl(ts.ToString("fffffff")) / 10000) / frametime_default Mod FPS
        If d8 = FPS Then d8 = 0
        Return Format(h8, "00") & ":" & Format(m8, "00") & ":" & Format(s8, "00") & ":" & Format(d8, "00")

    End Function
    ''' <summary>
    ''' Checked shows FullList with every event; unchecked shows SmallList with one row per clip.
    ''' Button4 exports whichever list is shown.
    ''' </summary>
    Private Sub ShortLongList_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShortLongList.CheckedChanged
        If ShortLongList.Checked Then
            ShortLongList.Image = My.Resources.icon_DURTwin
            Me.ToolTip1.SetToolTip(ShortLongList, "Large list:" & vbCrLf & "Shows every single audio entry of edl")
            FullList.Visible = True
            SmallList.Visible = False
        Else
            ShortLongList.Image = My.Resources.icon_DURMinus
            Me.ToolTip1.SetToolTip(ShortLongList, "Small list:" & vbCrLf & "Shows every clip name once and the total duration of use")
            SmallList.Visible = True
            FullList.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Exports the visible list as semicolon-separated text under a header row.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        If ShortLongList.Checked Then
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim sb As String = "ID;Clip Name;Track;Type;Source IN;Source OUT;PGM IN;PGM OUT;DUR" & vbNewLine
                For Each item As ListViewItem In FullList.Items
                    sb = sb & item.SubItems(0).Text & ";" & item.SubItems(1).Text & ";" & item.SubItems(2).Text & ";" & item.SubItems(3).Text & ";" & item.SubItems(4).Text & ";" & item.SubItems(5).Text & ";" & item.SubItems(6).Text & ";" & item.SubItems(7).Text & ";" & item.SubItems(8).Text & vbNewLine
                Next
                ' Trailing CR and LF characters are trimmed because WriteTextfile ends the text
                ' with WriteLine.
                sb = sb.TrimEnd(Environment.NewLine.ToCharArray)
                WriteTextfile(Path.GetDirectoryName(SaveFileDialog1.FileName), Path.GetFileName(SaveFileDialog1.FileName), sb)
            End If
        Else

            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim sb As String = "Clip Name;TOTAL DUR;total edits" & vbNewLine
                For Each item As ListViewItem In SmallList.Items
                    sb = sb & item.SubItems(0).Text & ";" & item.SubItems(1).Text & ";" & item.SubItems(2).Text & vbNewLine
                Next
                sb = sb.TrimEnd(Environment.NewLine.ToCharArray)
                WriteTextfile(Path.GetDirectoryName(SaveFileDialog1.FileName), Path.GetFileName(SaveFileDialog1.FileName), sb)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates the folder when it is missing and overwrites the file. Returns False instead of
    ''' throwing on any error.
    ''' </summary>
    Function WriteTextfile(ByVal TXTPATH As String, ByVal TXTFILENAME As String, ByVal FinalText2Save As String) As Boolean
        Try
            If My.Computer.FileSystem.DirectoryExists(TXTPATH) Then
            Else
                My.Computer.FileSystem.CreateDirectory(TXTPATH)
            End If
            Dim SW As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(TXTPATH & "\" & TXTFILENAME, False)
            SW.WriteLine(FinalText2Save)
            SW.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        ' The EDL path is passed for both parameters; the workbook is saved next to the EDL file.
        Save_Excel_Formatted(FilenameEDL.Text, FilenameEDL.Text)
    End Sub
    ''' <summary>
    ''' Fills a copy of the template workbook from row 2: sheet 2 gets FullList and sheet 1 gets
    ''' SmallList. It then saves under a timestamped name and closes Excel.
    ''' </summary>
    Sub Save_Excel_Formatted(ByVal OUTpath As String, ByVal EDLPath As String)
        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        xlApp = New Microsoft.Office.Interop.Excel.Application
        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        ' open Template
        xlWorkBook = xlApp.Workbooks.Open(Application.StartupPath & "\List_PRESET.xls") ' STANDARD!!! DONT CHANGE HERE
        Dim EDLfilename As String = System.IO.Path.GetFileNameWithoutExtension(EDLPath)
        ' Headers name the file and the rate, and the footers carry the export time.
        xlWorkBook.Worksheets(1).PageSetup.Centerheader = EDLfilename & " @" & FPS.Text & "FPS (KURZ)"
        xlWorkBook.Worksheets(1).PageSetup.Centerfooter = "Stand vom: " & Format(Now, "dd.MM.yyyy HH:mm")

        xlWorkBook.Worksheets(2).PageSetup.Centerheader = EDLfilename & " @" & FPS.Text & "FPS (LANG)"
        xlWorkBook.Worksheets(2).PageSetup.Centerfooter = "Stand vom: " & Format(Now, "dd.MM.yyyy HH:mm")

        ' append data
        ShortLongList.Checked = True ' Bugsave
        ' Setting ShortLongList fires its CheckedChanged handler, so FullList is shown while it is
        ' copied; the later reset shows SmallList, and the form stays that way after export.
        xlWorkSheet = xlWorkBook.Worksheets(2)

        ' List1_LANG 's value to 2D-array
        Dim i As Integer
        ' The array and the range written hold at least 1000 rows, and more when the list is longer.
        Dim tmp(Math.Max(FullList.Items.Count, 1000), 9) As Object '  Long = 1000 lines or more, Short = 1000 lines or more
        ' Each FullList row fills nine columns of an array row. Array rows past the list stay
        ' Nothing and are written as empty cells.
        For i = 0 To FullList.Items.Count - 1
            With FullList.Items(i)
                tmp(i, 0) = .SubItems(0).Text
                tmp(i, 1) = .SubItems(1).Text
                tmp(i, 2) = .SubItems(2).Text
                tmp(i, 3) = .SubItems(3).Text
                tmp(i, 4) = .SubItems(4).Text
                tmp(i, 5) = .SubItems(5).Text
                tmp(i, 6) = .SubItems(6).Text
                tmp(i, 7) = .SubItems(7).Text
                tmp(i, 8) = .SubItems(8).Text
            End With
        Next

        ' fill 2D-array to LANG sheet
        xlWorkSheet.Range("A2").Resize(Math.Max(FullList.Items.Count, 1000), 9).Value = tmp ' (1001 Lines or more, 9 "rows")

        ShortLongList.Checked = False ' Bugsave

        Dim tmpShort(Math.Max(SmallList.Items.Count, 1000), 9) As Object '  Long = 1000 lines or more, Short = 1000 lines or more
        xlWorkSheet = xlWorkBook.Worksheets(1)
        ' Short_List1 's value to 2D-array
        For i = 0 To SmallList.Items.Count - 1

            With SmallList.Items(i)
                tmpShort(i, 0) = .SubItems(0).Text
                tmpShort(i, 1) = .SubItems(1).Text
                tmpShort(i, 2) = .SubItems(2).Text
            End With
        Next

        ' Only the first three columns are written, matching SmallList's three columns.
        xlWorkSheet.Range("A2").Resize(Math.Max(SmallList.Items.Count, 1000), 3).Value = tmpShort ' (1001 Lines or more, 3 "rows")


        '' SAVE AS:
        Dim SAVEPATH As String = FileIO.FileSystem.GetFileInfo(EDLPath).DirectoryName & "\" & Replace(EDLfilename, ".", "_") & "__" & Format(Now, "yyyyMMdd_HHmmss") & "_Lists.xls"
        ' The name is the EDL file name with dots replaced by underscores plus a yyyyMMdd_HHmmss
        ' stamp, so each export creates a new file.
        xlWorkBook.SaveAs(SAVEPATH)
        xlWorkBook.Close()

        System.Threading.Thread.Sleep(500)

        xlApp.Quit()

        System.Threading.Thread.Sleep(500)

        ' Releases the runtime-callable wrappers so the Excel process can end; each call also
        ' forces a garbage collection.
        releaseObject(xlApp)
        releaseObject(xlWorkBook)
        ' TALK / MSG:
        If MsgBox("Datei erfolgreich erstellt." & vbNewLine & vbNewLine & "Möchten Sie die Datei im Explorer anzeigen?", MsgBoxStyle.YesNo, "Fertig! Datei im Explorer anzeigen?") = MsgBoxResult.Yes Then ' AFTER ACTIONS SECTION START
            ' Opens Explorer with the saved workbook selected.
            Diagnostics.Process.Start("explorer.exe", "/select," & SAVEPATH)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Decrements the COM reference count of obj. Clearing obj affects only this ByVal parameter,
    ''' and GC.Collect runs whether or not the release throws.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
