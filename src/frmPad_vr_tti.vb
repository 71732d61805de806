' Counts word frequencies over one text or XML file, or over every such file under a chosen
' folder, and writes a tab-separated word list sorted by frequency. cmdBrowse_Click picks the
' input, copies the checkbox options into fields, resets the shared table and counters, disables
' the inputs and starts the background worker. bgw_DoWork reads each file, collapses whitespace,
' runs the optional digit, Latin-letter and punctuation strippers, and passes the text to
' FrequecyCounter, which keeps alUniqeWords and dt in step. Progress and the final summary reach
' lblStatus through SetLabelText_ThreadSafe, and a status ending in "Completed" re-enables the
' inputs.
Imports Padāvr
#Region "Importing Name Spaces"
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
#End Region

Namespace Global.Padāvr̥tti
Public Class frmPadāvr̥tti

#Region "Declaration Part of Form"
    ''' <summary>
    ''' Starts as the startup folder. After a folder pick it holds that folder; after a file pick it
    ''' holds the full file path, and the next folder dialog is opened with that value as its
    ''' SelectedPath.
    ''' </summary>
    Dim systemFolderPath As String = Application.StartupPath
    ''' <summary>
    ''' These three flags are copied from the checkboxes on the UI thread before the worker starts,
    ''' so bgw_DoWork reads the fields instead of the controls.
    ''' </summary>
    Dim NoNumeral As Boolean
    Dim NoRoman As Boolean
    Dim NoPunc As Boolean
    ''' <summary>
    ''' Full paths of every file the current run will read, rebuilt on each Browse.
    ''' </summary>
    Dim txtfilelist As String()
    ''' <summary>
    ''' Holds one row per distinct word: column 0 is the word and column 1 its count. The columns
    ''' are added in the Load handler.
    ''' </summary>
    Dim dt As New DataTable()
    ''' <summary>
    ''' Kept parallel to dt while counting: the word at index j in this list is the word in row j of
    ''' dt, because FrequecyCounter appends to both together.
    ''' </summary>
    Dim alUniqeWords As New ArrayList()
    ''' <summary>
    ''' Counts every non-empty token read in the run, duplicates included, whereas
    ''' alUniqeWords.Count counts distinct words.
    ''' </summary>
    Dim TokenCounter As Integer
    Dim T1 As Date
    Dim Dir As Boolean = True
    Dim title As String = "ಪದಾವೃತ್ತಿ|പദാവൃത്തി|পদাৱৃত্তি|पदावृत्ति|પદાવૃત્તિ|পদাবৃত্তি|பதாவருத்தி|ପଦାଵୃତ୍ତି|ਪਦਾਵ੍ਰੱਤਿ|పదావృత్తి|Padāvr̥tti"
    ''' <summary>
    ''' Split on "|", this gives the 11 tooltip titles that TTPtitleChange cycles through.
    ''' </summary>
    Dim ttpTS As String() = title.Split("|"c)
    Dim titleIndex As Short = 0
#End Region

    ''' <summary>
    ''' Chooses the input, then resets the shared state and starts the worker. Each cancel or
    ''' failure path exits before any control is disabled, so nothing is left locked.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdBrowse.Click

        NoNumeral = chkExcluedNumeral.Checked
        NoRoman = chkExcludeRoman.Checked
        NoPunc = chkIgnorePunctuations.Checked

        If rbDirectory.Checked = True Then
            Dim dlg As New FolderBrowserDialog()
            dlg.ShowNewFolderButton = False
            dlg.SelectedPath = systemFolderPath
            If dlg.ShowDialog() = DialogResult.OK Then
                txtFile.Text = dlg.SelectedPath
                systemFolderPath = dlg.SelectedPath

                Dim xmlfilelist As String()
                Try
                    ' Both searches include subfolders. Only an access-denied error is caught
                    ' here; it aborts the run with a message.
                    txtfilelist = Directory.GetFiles(systemFolderPath, "*.txt", SearchOption.AllDirectories)
                    xmlfilelist = Directory.GetFiles(systemFolderPath, "*.xml", SearchOption.AllDirectories)
                Catch ex As UnauthorizedAccessException
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try

                ' Appends the XML paths after the text paths. With 3 .txt and 2 .xml files the
                ' array grows to 5, and the XML paths land at indexes 5 - 2 + 0 = 3 and 5 - 2 + 1
                ' = 4.
                Array.Resize(txtfilelist, txtfilelist.Length + xmlfilelist.Length)
                For i = 0 To xmlfilelist.Length - 1
                    txtfilelist(txtfilelist.Length - xmlfilelist.Length + i) = xmlfilelist(i)
                Next

                ' This check comes after the merge, so a folder holding only XML files still runs.
                If txtfilelist.Length = 0 Then
                    MsgBox("No text or xml file found in the directory", MsgBoxStyle.Information)
                    Exit Sub
                End If

            Else
                MsgBox("Select a Directory")
                Exit Sub
            End If
        Else
            Dim dlg As New OpenFileDialog()
            dlg.Filter = "Text files (*.txt)|*.txt|XML files (*.xml)|*.xml"
            dlg.FilterIndex = 1
            dlg.RestoreDirectory = True

            If dlg.ShowDialog() = DialogResult.OK Then
                systemFolderPath = dlg.FileName
                txtFile.Text = systemFolderPath
                ' Leaves a one-element array, so a single-file run goes through the same loop in
                ' bgw_DoWork as a folder run.
                ReDim Preserve txtfilelist(0)
                txtfilelist(0) = systemFolderPath
            Else
                MsgBox("Select a File")
                Exit Sub
            End If
        End If

        ' Disabling the options and Browse keeps txtfilelist, the flags and the shared table
        ' unchanged while the worker uses them.
        chkExcludeRoman.Enabled = False
        chkExcluedNumeral.Enabled = False
        chkIgnorePunctuations.Enabled = False
        rbDirectory.Enabled = False
        rbSingleTextFile.Enabled = False
        cmdBrowse.Enabled = False
        ' The table, word list and counter are cleared before RunWorkerAsync, because
        ' FrequecyCounter adds to whatever they already hold.
        dt.Rows.Clear()
        alUniqeWords.Clear()
        TokenCounter = 0
        T1 = Now()
        bgw.RunWorkerAsync()
    End Sub

    Private Sub AddToStringArray(ByRef array As String(), ByVal newItem As String)
        ReDim Preserve array(0)
        array(0) = newItem
    End Sub

    Private Sub bgw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        Dim zfilecounter As Integer
        For zfilecounter = 0 To txtfilelist.Length - 1
            Dim tempString As String
            ' File.OpenText decodes the file as UTF-8. XML files are read as plain text, so their
            ' markup is split into tokens like any other text.
            Using sr1 As StreamReader = File.OpenText(txtfilelist(zfilecounter))
                tempString = sr1.ReadToEnd().Trim()
            End Using
            ' Runs of whitespace, newlines included, become one space, so the later Split on a
            ' single space yields words. For example, "a\r\n\tb" becomes "a b".
            tempString = Regex.Replace(tempString, "\s+", " ").Trim()
            ' The strippers run in this order: digits, then Latin letters, then punctuation.
            ' Removal can leave empty tokens, which FrequecyCounter skips; "12 ab" with digits
            ' excluded becomes " ab", which splits into "" and "ab".
            If NoNumeral = True Then tempString = NUMhandler(tempString)
            If NoRoman = True Then tempString = Romanhandler(tempString)
            If NoPunc = True Then tempString = Punchandler(tempString)
            FrequecyCounter(tempString)
        Next

        ' Sorts by count, highest first, and breaks ties alphabetically by word. ToTable builds a
        ' new table in that order with the same columns, so row positions no longer match
        ' alUniqeWords after this point.
        dt.DefaultView.Sort = "Frequency DESC, Word ASC"
        dt = dt.DefaultView.ToTable()

        If dt.Rows.Count > 0 Then
            ' The file name carries the distinct-word count and the token count; 250 distinct
            ' words from 1000 tokens gives Padavritti-250-1000.txt in the startup folder. A file
            ' of the same name is overwritten.
            Using sw As New StreamWriter(Application.StartupPath + "\Padavritti-" + alUniqeWords.Count.ToString + "-" + TokenCounter.ToString + ".txt")
                ' Writes a header line of column names. Every header and data line ends with a
                ' trailing tab.
                For Each Col As DataColumn In dt.Columns : sw.Write(Col.ColumnName & vbTab) : Next : sw.WriteLine()
                For Each Row As DataRow In dt.Rows
                    For Each val As Object In Row.ItemArray : sw.Write(val.ToString & vbTab) : Next : sw.WriteLine()
                Next
            End Using
        End If

        ' This final text ends with "Task Completed", so it is the update that makes
        ' lblStatus_TextChanged re-enable the controls.
        SetLabelText_ThreadSafe(lblStatus, "Time Elapsed: " & (Now() - T1).ToString & "   |   " & vbCrLf & "Tokens counted: " & TokenCounter.ToString & "   |   " & vbCrLf & "Types Counted: " & alUniqeWords.Count.ToString & "   |   " & vbCrLf & If(dt.Rows.Count > 0, "Output Saved at:" + Application.StartupPath + "\Padavritti-" + alUniqeWords.Count.ToString + "-" + TokenCounter.ToString + ".txt", "No words counted, so no output saved") + vbCrLf + "Task Completed")

    End Sub

    Private Sub bgw_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        ' A run that threw never set its final status. This text still ends with "Completed", so
        ' lblStatus_TextChanged re-enables the controls.
        If e.Error IsNot Nothing Then lblStatus.Text = "Error: " & e.Error.Message & vbCrLf & "Task Not Completed"
    End Sub

    ''' <summary>
    ''' Splits on single spaces and counts each non-empty token. An unseen word is appended to both
    ''' alUniqeWords and dt with count 1; a seen word has its row, found at the same index,
    ''' incremented.
    ''' </summary>
    Private Sub FrequecyCounter(ByVal txtFile As String)
        Dim tempFile() As String = txtFile.Split(" "c)
        Dim i As Integer, j As Integer
        For i = 0 To tempFile.Length - 1
            If tempFile(i).Length > 0 Then
                'Search if word exists
                j = alUniqeWords.IndexOf(tempFile(i))
                If j = -1 Then
                    'If word not found - update AL and DT with word and word frequenvy is set to 1
                    alUniqeWords.Add(tempFile(i))
                    dt.Rows.Add()
                    dt.Rows(dt.Rows.Count - 1)(0) = tempFile(i)
                    dt.Rows(dt.Rows.Count - 1)(1) = 1
                Else '-----------------------------------If Word found in AL DT
                    'just update the DT word frequecy
                    dt.Rows(j)(1) = Val(dt.Rows(j)(1)) + 1
                End If
                TokenCounter += 1
                ' The status is pushed to the UI once every 100 tokens, not once per token.
                If TokenCounter Mod 100 = 0 Then
                    SetLabelText_ThreadSafe(lblStatus, "Time Elapsed: " & (Now() - T1).ToString & "   |   " & vbCrLf & "Tokens counted: " & TokenCounter.ToString & "   |   " & vbCrLf & "Types Counted: " & alUniqeWords.Count.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes ASCII digits 0 to 9 and the characters of ten further blocks of ten characters each.
    ''' Removal does not insert a space, so "ab12cd" becomes the single token "abcd".
    ''' </summary>
    Private Function NUMhandler(ByVal txtFile As String)
        txtFile = txtFile.Replace("೧", "")
        txtFile = txtFile.Replace("೨", "")
        txtFile = txtFile.Replace("೩", "")
        txtFile = txtFile.Replace("೪", "")
        txtFile = txtFile.Replace("೫", "")
        txtFile = txtFile.Replace("೬", "")
        txtFile = txtFile.Replace("೭", "")
        txtFile = txtFile.Replace("೮", "")
        txtFile = txtFile.Replace("೯", "")
        txtFile = txtFile.Replace("೦", "")

        txtFile = txtFile.Replace("൧", "")
        txtFile = txtFile.Replace("൨", "")
        txtFile = txtFile.Replace("൩", "")
        txtFile = txtFile.Replace("൪", "")
        txtFile = txtFile.Replace("൫", "")
        txtFile = txtFile.Replace("൬", "")
        txtFile = txtFile.Replace("൭", "")
        txtFile = txtFile.Replace("൮", "")
        txtFile = txtFile.Replace("൯", "")
        txtFile = txtFile.Replace("൦", "")

        txtFile = txtFile.Replace("১", "")
        txtFile = txtFile.Replace("২", "")
        txtFile = txtFile.Replace("৩", "")
        txtFile = txtFile.Replace("৪", "")
        txtFile = txtFile.Replace("৫", "")
        txtFile = txtFile.Replace("৬", "")
        txtFile = txtFile.Replace("৭", "")
        txtFile = txtFile.Replace("৮", "")
        txtFile = txtFile.Replace("৯", "")
        txtFile = txtFile.Replace("০", "")

        txtFile = txtFile.Replace("१", "")
        txtFile = txtFile.Replace("२", "")
        txtFile = txtFile.Replace("३", "")
        txtFile = txtFile.Replace("४", "")
        txtFile = txtFile.Replace("५", "")
        txtFile = txtFile.Replace("६", "")
        txtFile = txtFile.Replace("७", "")
        txtFile = txtFile.Replace("८", "")
        txtFile = txtFile.Replace("९", "")
        txtFile = txtFile.Replace("०", "")

        txtFile = txtFile.Replace("૧", "")
        txtFile = txtFile.Replace("૨", "")
        txtFile = txtFile.Replace("૩", "")
        txtFile = txtFile.Replace("૪", "")
        txtFile = txtFile.Replace("૫", "")
        txtFile = txtFile.Replace("૬", "")
        txtFile = txtFile.Replace("૭", "")
        txtFile = txtFile.Replace("૮", "")
        txtFile = txtFile.Replace("૯", "")
        txtFile = txtFile.Replace("૦", "")

        txtFile = txtFile.Replace("੧", "")
        txtFile = txtFile.Replace("੨", "")
        txtFile = txtFile.Replace("੩", "")
        txtFile = txtFile.Replace("੪", "")
        txtFile = txtFile.Replace("੫", "")
        txtFile = txtFile.Replace("੬", "")
        txtFile = txtFile.Replace("੭", "")
        txtFile = txtFile.Replace("੮", "")
        txtFile = txtFile.Replace("੯", "")
        txtFile = txtFile.Replace("੦", "")

        txtFile = txtFile.Replace("꯱", "")
        txtFile = txtFile.Replace("꯲", "")
        txtFile = txtFile.Replace("꯳", "")
        txtFile = txtFile.Replace("꯴", "")
        txtFile = txtFile.Replace("꯵", "")
        txtFile = txtFile.Replace("꯶", "")
        txtFile = txtFile.Replace("꯷", "")
        txtFile = txtFile.Replace("꯸", "")
        txtFile = txtFile.Replace("꯹", "")
        txtFile = txtFile.Replace("꯰", "")

        txtFile = txtFile.Replace("୧", "")
        txtFile = txtFile.Replace("୨", "")
        txtFile = txtFile.Replace("୩", "")
        txtFile = txtFile.Replace("୪", "")
        txtFile = txtFile.Replace("୫", "")
        txtFile = txtFile.Replace("୬", "")
        txtFile = txtFile.Replace("୭", "")
        txtFile = txtFile.Replace("୮", "")
        txtFile = txtFile.Replace("୯", "")
        txtFile = txtFile.Replace("୦", "")

        txtFile = txtFile.Replace("௧", "")
        txtFile = txtFile.Replace("௨", "")
        txtFile = txtFile.Replace("௩", "")
        txtFile = txtFile.Replace("௪", "")
        txtFile = txtFile.Replace("௫", "")
        txtFile = txtFile.Replace("௬", "")
        txtFile = txtFile.Replace("௭", "")
        txtFile = txtFile.Replace("௮", "")
        txtFile = txtFile.Replace("௯", "")
        txtFile = txtFile.Replace("௦", "")

        txtFile = txtFile.Replace("౧", "")
        txtFile = txtFile.Replace("౨", "")
        txtFile = txtFile.Replace("౩", "")
        txtFile = txtFile.Replace("౪", "")
        txtFile = txtFile.Replace("౫", "")
        txtFile = txtFile.Replace("౬", "")
        txtFile = txtFile.Replace("౭", "")
        txtFile = txtFile.Replace("౮", "")
        txtFile = txtFile.Replace("౯", "")
        txtFile = txtFile.Replace("౦", "")

        txtFile = txtFile.Replace("1", "")
        txtFile = txtFile.Replace("2", "")
        txtFile = txtFile.Replace("3", "")
        txtFile = txtFile.Replace("4", "")
        txtFile = txtFile.Replace("5", "")
        txtFile = txtFile.Replace("6", "")
        txtFile = txtFile.Replace("7", "")
        txtFile = txtFile.Replace("8", "")
        txtFile = txtFile.Replace("9", "")
        txtFile = txtFile.Replace("0", "")
        Return txtFile
    End Function

    Private Function Romanhandler(ByVal txtFile As String)

        ' Only the 26 unaccented letters in each case are removed; letters with diacritics, such
        ' as the ā in the title, stay in the text.
        For i As Integer = Asc("A") To Asc("Z")
            txtFile = txtFile.Replace(ChrW(i), "")
        Next

        For i As Integer = Asc("a") To Asc("z")
            txtFile = txtFile.Replace(ChrW(i), "")
        Next
        Return txtFile
    End Function

    Private Function Punchandler(ByVal txtFile As String)

        txtFile = txtFile.Replace("[", "")
        ' Visual Basic strings have no escape sequences, so "\" is a single backslash.
        txtFile = txtFile.Replace("\", "")
        txtFile = txtFile.Replace("]", "")
        txtFile = txtFile.Replace("^", "")
        txtFile = txtFile.Replace("_", "")
        txtFile = txtFile.Replace("`", "")

        txtFile = txtFile.Replace("{", "")
        txtFile = txtFile.Replace("|", "")
        txtFile = txtFile.Replace("}", "")
        txtFile = txtFile.Replace("~", "")

        txtFile = txtFile.Replace(":", "")
        txtFile = txtFile.Replace(";", "")
        txtFile = txtFile.Replace("<", "")
        txtFile = txtFile.Replace("=", "")
        txtFile = txtFile.Replace(">", "")
        txtFile = txtFile.Replace("?", "")
        txtFile = txtFile.Replace("@", "")

        txtFile = txtFile.Replace("!", "")
        ' The doubled quote inside the literal stands for one double-quote character.
        txtFile = txtFile.Replace("""", "")
        txtFile = txtFile.Replace("#", "")
        txtFile = txtFile.Replace("$", "")
        txtFile = txtFile.Replace("%", "")
        txtFile = txtFile.Replace("&", "")
        txtFile = txtFile.Replace("(", "")
        txtFile = txtFile.Replace(")", "")
        txtFile = txtFile.Replace("*", "")
        txtFile = txtFile.Replace("+", "")
        txtFile = txtFile.Replace("/", "")
        txtFile = txtFile.Replace("-", "")
        txtFile = txtFile.Replace(".", "")
        txtFile = txtFile.Replace(",", "")
        txtFile = txtFile.Replace("।", "")
        txtFile = txtFile.Replace("॥", "")


        ' Every character whose code point lies in the two inclusive ranges written here is also
        ' removed.
        For i As Integer = &H2000 To &H200A
            txtFile = txtFile.Replace(ChrW(i), "")
        Next

        For i As Integer = &H200E To &H208E
            txtFile = txtFile.Replace(ChrW(i), "")
        Next



        Return txtFile
    End Function

#Region "TVFS Invoked Handler"
    ' This delegate enables asynchronous calls for setting
    ' the text property on a Label control.
    Delegate Sub SetLabelText_Delegate(ByVal Label As Label, ByVal text As String)

    ' This method demonstrates a pattern for making thread-safe
    ' calls on a Windows Forms control. 
    '
    ' If the calling thread is different than the thread that
    ' created the Label control, this method creates a
    ' SetLabelText_Delegate instance and calls itself
    ' through the Control.Invoke method.
    '
    ' If the calling thread is the same as the thread that created
    ' the Label control, the Text property is set directly. 
    Private Sub SetLabelText_ThreadSafe(ByVal Label As Label, ByVal text As String)
        ' InvokeRequired compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        Try
            If Label.InvokeRequired Then
                Dim d As New SetLabelText_Delegate(AddressOf SetLabelText_ThreadSafe)
                Me.Invoke(d, New Object() {Label, text})
            Else
                Label.Text = text
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' This handler runs on the UI thread, because it is only raised by assignments made through
    ''' SetLabelText_ThreadSafe or by bgw_RunWorkerCompleted.
    ''' </summary>
    Private Sub lblStatus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatus.TextChanged
        ' This must match the final status text in bgw_DoWork and bgw_RunWorkerCompleted. Progress
        ' updates never end with "Completed", so the controls stay disabled until the run finishes.
        If lblStatus.Text.EndsWith("Completed") Then
            chkExcludeRoman.Enabled = True
            chkExcluedNumeral.Enabled = True
            chkIgnorePunctuations.Enabled = True
            rbDirectory.Enabled = True
            rbSingleTextFile.Enabled = True
            cmdBrowse.Enabled = True
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' The column order must match FrequecyCounter's indexes 0 and 1, and the names must match the
    ''' sort string in bgw_DoWork. The columns are added only here.
    ''' </summary>
    Private Sub frmPadāvr̥tti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dt.Columns.Add("Word", GetType(String))
        dt.Columns.Add("Frequency", GetType(Integer))
    End Sub

    ''' <summary>
    ''' Each hover over any of the listed controls shows the next title. After the eleventh, at
    ''' index 10, the index wraps back to 0.
    ''' </summary>
    Private Sub TTPtitleChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.MouseHover, PictureBox1.MouseHover, lblStatus.MouseHover, txtFile.MouseHover, rbSingleTextFile.MouseHover, rbDirectory.MouseHover, chkIgnorePunctuations.MouseHover, chkExcludeRoman.MouseHover, chkExcluedNumeral.MouseHover
        ttp.ToolTipTitle = ttpTS(titleIndex)
        titleIndex = titleIndex + 1
        If titleIndex = ttpTS.Length Then titleIndex = 0
    End Sub

    Private Sub lblStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStatus.Click

    End Sub
End Class
End Namespace
