Imports System.Reflection
Imports Padāvr̥tti

' Each test drives the main window as a user does: Count opens the real dialog, and a timer answers
' it (and any message box after it) with the chosen path, as the Open or OK button would.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Binding flags for reaching the form's private fields, methods and properties, and the
    ''' protected OnMouseHover, by reflection.
    ''' </summary>
    Private Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance
    Private ReadOnly form As New frmPadāvr̥tti()
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Counts every dialog the timer in Count accepted, summed over all Count calls of one test.
    ''' </summary>
    Private answered As Integer
    ''' <summary>
    ''' Set by Count just after the Count button returns and before the run is waited on, so it
    ''' tells whether all six inputs were disabled during the run.
    ''' </summary>
    Private lockedWhileRunning As Boolean
    ''' <summary>
    ''' Full path of the last output file, kept after Count deletes the file so tests can check its
    ''' name or block that path.
    ''' </summary>
    Private saved As String

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        ' Ten ಅ, then ಮನೆ twice and ಊರು once among a numeral, a Latin word with digits and a
        ' punctuated word that the default filters reduce to nothing; the double space must not
        ' yield a counted word.
        File.WriteAllText(Path.Combine(folder, "a.txt"), String.Join(" ", Enumerable.Repeat("ಅ", 10)) & " ಮನೆ ಊರು  ಮನೆ ೧೨ abc12 well-known।")
        ' Lies in the sub folder, so a folder run must recurse; the filters strip the tags'
        ' letters and marks, leaving ಮನೆ once and ಊರು twice across a line break and a tab.
        File.WriteAllText(Path.Combine(folder, "sub", "b.xml"), "<w>ಮನೆ</w>" & vbCrLf & "<w>ಊರು</w>" & vbTab & "<w>ಊರು</w>")
        ' The folder run must skip this .csv file: ಬ never appears in the expected output.
        File.WriteAllText(Path.Combine(folder, "c.csv"), "ಬ ಬ ಬ")
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Recursive delete removes the sub folder and any file a test added; output files are
        ' deleted by Count itself.
        Directory.Delete(folder, True)
    End Sub

    Private Function Ctl(name As String) As Object
        Return form.Controls(name)
    End Function

    Private Function Member(name As String) As FieldInfo
        Return GetType(frmPadāvr̥tti).GetField(name, Hidden)
    End Function

    Private Function Filter(name As String, text As String) As String
        Return CStr(GetType(frmPadāvr̥tti).GetMethod(name, Hidden).Invoke(form, {text}))
    End Function

    ' Clicks Count with the path picked in its dialog; returns the output file's lines, or Nothing.
    Private Function Count(chosen As String, Optional singleFile As Boolean = False) As String()
        Ctl(If(singleFile, "rbSingleTextFile", "rbDirectory")).Checked = True
        Member("systemFolderPath").SetValue(form, chosen) ' the folder dialog opens on it
        ' The dialog opened by the click is modal, and PerformClick does not return until it
        ' closes, so a timer firing inside that dialog's message loop has to answer it.
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms
                    If dialog IsNot form AndAlso dialog.AcceptButton IsNot Nothing Then
                        answered += 1
                        ' In a file dialog the focused combo box is the file name box, so typing
                        ' the path there picks that file; the folder dialog has no such box.
                        If TypeOf dialog.ActiveControl Is ComboBox Then dialog.ActiveControl.Text = chosen
                        dialog.AcceptButton.PerformClick()
                        ' One dialog per tick; a message box shown after the folder dialog is
                        ' answered on a later tick.
                        Exit For
                    End If
                Next
            End Sub
        answer.Start()
        Ctl("cmdBrowse").PerformClick()
        answer.Stop()
        lockedWhileRunning = Not (Ctl("chkExcluedNumeral").Enabled Or Ctl("chkExcludeRoman").Enabled Or Ctl("chkIgnorePunctuations").Enabled Or
                                  Ctl("rbDirectory").Enabled Or Ctl("rbSingleTextFile").Enabled Or Ctl("cmdBrowse").Enabled)
        Dim clock = Diagnostics.Stopwatch.StartNew()
        ' The run goes on after the click returns and re-enables Count when it ends; DoEvents lets
        ' it progress, and the 20 second cap makes a stuck run fail the test instead of hanging
        ' it.
        While Not Ctl("cmdBrowse").Enabled AndAlso clock.ElapsedMilliseconds < 20000
            Application.DoEvents()
        End While
        Dim status As String = Ctl("lblStatus").Text
        ' A message box or an error leaves no save line, and the caller gets Nothing.
        If Not status.Contains("Output Saved at:") Then Return Nothing
        ' The status spans several lines; the path is the text after the marker up to the next
        ' carriage return.
        saved = status.Split({"Output Saved at:"}, StringSplitOptions.None)(1).Split(CChar(vbCr))(0)
        Dim lines = File.ReadAllLines(saved)
        ' Deleted so a later run in the same test can write a fresh file of the same name.
        File.Delete(saved)
        Return lines
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindowWithItsResources()
        ' The application type is created through its non-public constructor, and OnCreateMainForm
        ' fills MainForm as it would at start-up.
        Dim app = GetType(frmPadāvr̥tti).Assembly.GetType("Padāvr.My.MyApplication")
        Dim started = Activator.CreateInstance(app, True)
        app.GetMethod("OnCreateMainForm", Hidden).Invoke(started, Nothing)
        Using main = CType(app.GetProperty("MainForm", Hidden).GetValue(started), frmPadāvr̥tti)
            main.Show()
            Assert.Equal("Padāvr̥tti: Word Frequency Counter", main.Text)
            Assert.NotNull(main.Icon)
            Assert.NotNull(CType(main.Controls("PictureBox1"), PictureBox).Image)
            Assert.All({"chkExcluedNumeral", "chkExcludeRoman", "chkIgnorePunctuations", "rbDirectory"},
                       Sub(name) Assert.True(CObj(main.Controls(name)).Checked))
            Assert.Equal("Count", main.Controls("cmdBrowse").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CountsEveryTxtAndXmlFileUnderAFolderSortedByFrequencyThenWord()
        ' ಅ gives 10 from a.txt, ಮನೆ 2+1 and ಊರು 1+2 from a.txt and b.xml, and c.csv is ignored;
        ' the two words tied at 3 come in ascending word order.
        Assert.Equal({"Word" & vbTab & "Frequency" & vbTab, "ಅ" & vbTab & "10" & vbTab, "ಊರು" & vbTab & "3" & vbTab, "ಮನೆ" & vbTab & "3" & vbTab},
                     Count(folder))
    End Sub

    <Fact>
    Public Sub AFolderWithNoTextOrXmlFileCountsNothing()
        Dim empty = Path.Combine(folder, "empty")
        Directory.CreateDirectory(empty)
        Assert.Null(Count(empty))
        Assert.Equal(2, answered) ' the folder dialog, then the message
        Assert.Equal("|", Ctl("lblStatus").Text)
        Assert.True(Ctl("cmdBrowse").Enabled)
    End Sub

    <Fact>
    Public Sub CountsOneFileAloneAfterAFolderRun()
        Count(folder)
        Assert.Equal({"Word" & vbTab & "Frequency" & vbTab, "ಅ" & vbTab & "10" & vbTab, "ಮನೆ" & vbTab & "2" & vbTab, "ಊರು" & vbTab & "1" & vbTab},
                     Count(Path.Combine(folder, "a.txt"), singleFile:=True))
        ' The name carries the type count and the token count: 3 types and 10+2+1 = 13 tokens.
        Assert.EndsWith("\Padavritti-3-13.txt", saved)
        ' An exclusive write open throws if either run still holds a.txt open.
        File.Open(Path.Combine(folder, "a.txt"), FileMode.Open, FileAccess.Write, FileShare.None).Close() ' both runs closed their readers
    End Sub

    <Fact>
    Public Sub LocksTheControlsWhileRunningAndReportsWhenDone()
        Count(folder)
        Assert.True(lockedWhileRunning)
        Dim status As String = Ctl("lblStatus").Text
        Assert.StartsWith("Time Elapsed: ", status)
        Assert.Contains("Tokens counted: 16", status)
        Assert.Contains("Types Counted: 3", status)
        ' 10+3+3 = 16 tokens of 3 types, hence Padavritti-3-16 in the startup folder.
        Assert.Contains("Output Saved at:" & Application.StartupPath & "\Padavritti-3-16.txt", status)
        Assert.EndsWith("Task Completed", status)
        Assert.True(Ctl("chkExcluedNumeral").Enabled And Ctl("rbSingleTextFile").Enabled And Ctl("cmdBrowse").Enabled)

        ' The next run produces the same name, so a directory at that path makes the save fail.
        Directory.CreateDirectory(saved) ' the output file cannot be written
        Try
            Assert.Null(Count(folder))
        Finally
            Directory.Delete(saved)
        End Try
        Assert.StartsWith("Error: ", Ctl("lblStatus").Text)
        Assert.True(Ctl("cmdBrowse").Enabled)

        File.WriteAllText(Path.Combine(folder, "d.txt"), "abc 12")
        Assert.Null(Count(Path.Combine(folder, "d.txt"), singleFile:=True)) ' the filters leave no word, so nothing is saved
    End Sub

    <Fact>
    Public Sub FiltersReadWhenCountIsClickedKeepCharactersWhenOff()
        For Each name In {"chkExcluedNumeral", "chkExcludeRoman", "chkIgnorePunctuations"}
            Ctl(name).Checked = False
        Next
        Dim lines = Count(Path.Combine(folder, "a.txt"), singleFile:=True)
        ' The header, ಅ, ಮನೆ and ಊರು, plus the three words below, which the filters would
        ' otherwise strip; the double space still yields no word.
        Assert.Equal(7, lines.Length)
        For Each kept In {"೧೨", "abc12", "well-known।"}
            Assert.Contains(kept & vbTab & "1" & vbTab, lines)
        Next
    End Sub

    <Fact>
    Public Sub ExcludeNumeralsRemovesTheDigitsOfTenIndicScriptsAndAscii()
        ' Each value is the code point of one script's digit zero; adding 0 to 9 walks its ten
        ' consecutive digits, each of which must vanish between ಕ and a.
        For Each zero In {&HCE6, &HD66, &H9E6, &H966, &HAE6, &HA66, &HABF0, &HB66, &HBE6, &HC66, &H30}
            For digit = 0 To 9
                Assert.Equal("ಕa", Filter("NUMhandler", "ಕ" & ChrW(zero + digit) & "a"))
            Next
        Next
    End Sub

    <Fact>
    Public Sub ExcludeRomanScriptRemovesAsciiLettersOnly()
        ' Only A to Z and a to z go; the accented Latin letter, the Kannada letter and the digit
        ' stay.
        Assert.Equal("āಕ1", Filter("Romanhandler", "AZazāಕ1"))
    End Sub

    <Fact>
    Public Sub IgnorePunctuationsRemovesTheListedMarksAndSpaces()
        Dim marks = "[\]^_`{|}~:;<=>?@!""#$%&()*+/-.,।॥"
        ' Adds the code points from &H2000 to &H208E except &H200B to &H200D; &H200C and &H200D
        ' are placed outside the marks and must survive, as must the apostrophe.
        For mark = &H2000 To &H208E
            If mark <= &H200A Or mark >= &H200E Then marks &= ChrW(mark)
        Next
        Assert.Equal("ಕ'" & ChrW(&H200C) & ChrW(&H200D) & "ಷ", Filter("Punchandler", "ಕ'" & marks & ChrW(&H200C) & ChrW(&H200D) & "ಷ"))
    End Sub

    <Fact>
    Public Sub EachHoverShowsTheNextSpellingOfTheNameAsTooltipTitle()
        ' OnMouseHover is protected on Control, so it is invoked by reflection to raise MouseHover
        ' as a real hover would.
        Dim hover = GetType(Control).GetMethod("OnMouseHover", Hidden)
        Dim tip = CType(GetType(frmPadāvr̥tti).GetProperty("ttp", Hidden).GetValue(form), ToolTip)
        Dim titles As New List(Of String)
        ' Twelve hovers over eleven spellings: cmdBrowse and the others get new titles on their
        ' second hover, so the title advances per hover, not per control, and the twelfth wraps
        ' back to the first.
        For Each name In {"cmdBrowse", "PictureBox1", "lblStatus", "txtFile", "rbSingleTextFile", "rbDirectory", "chkIgnorePunctuations", "chkExcludeRoman", "chkExcluedNumeral", "cmdBrowse", "txtFile", "lblStatus"}
            hover.Invoke(Ctl(name), {EventArgs.Empty})
            titles.Add(tip.ToolTipTitle)
        Next
        Assert.Equal("ಪದಾವೃತ್ತಿ|പദാവൃത്തി|পদাৱৃত্তি|पदावृत्ति|પદાવૃત્તિ|পদাবৃত্তি|பதாவருத்தி|ପଦାଵୃତ୍ତି|ਪਦਾਵ੍ਰੱਤਿ|పదావృత్తి|Padāvr̥tti|ಪದಾವೃತ್ತಿ", String.Join("|", titles))
    End Sub
End Class
