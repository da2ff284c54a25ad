Imports System.IO
Imports System.Reflection

' Drives the real Form1 as the program creates it, on files written to a temporary folder.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path. Write creates it on first
    ''' use, so Dispose checks that it exists before deleting.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As Form1
    Private ReadOnly messages As New List(Of String)

    ' Hands out the main form that the program's own start-up creates.
    Private Class Program
        Inherits Global.SiteSearch.My.MyApplication
        ''' <summary>
        ''' OnCreateMainForm is the application's start-up hook that assigns MainForm, so calling it
        ''' here returns the same form the program would show, icon and title included.
        ''' </summary>
        Function CreateMainForm() As Form1
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    ''' <summary>
    ''' xUnit builds a new instance for every Fact, so each test starts with a fresh form pointed at
    ''' an empty folder.
    ''' </summary>
    Public Sub New()
        form = New Program().CreateMainForm()
        form.Show()
        SelectFolder(folder)
    End Sub

    ''' <summary>
    ''' The recursive delete also removes the nested folders and the symbolic link made by the
    ''' tests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    ' What btnSelectFolder_Click sets when the dialog returns a folder; the dialog itself cannot run here.
    Private Sub SelectFolder(path As String)
        ' GetField returns Nothing if the private field is renamed, and SetValue then throws,
        ' failing every test in the constructor.
        GetType(Form1).GetField("searchFolderPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, path)
        form.txtFolderPath.Text = path
    End Sub

    ''' <summary>
    ''' Any folders in the name are created first, so "chosen/sub/in.txt" makes folder/chosen/sub.
    ''' The returned full path is what the expected result lines contain.
    ''' </summary>
    Private Function Write(name As String, content As String) As String
        Dim file = Path.Combine(folder, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, content)
        Return file
    End Function

    ' Clicks Search, closing each message box it shows and keeping its text, and returns the sorted result lines.
    Private Function Search(text As String, Optional options As RadioButton = Nothing) As String()
        form.txtSearch.Text = text
        If options IsNot Nothing Then options.Checked = True
        ' A Windows Forms timer only ticks while the UI thread pumps messages. PerformClick runs
        ' synchronously, so ticks come only while a modal message box or the search itself
        ' processes messages.
        Dim closer As New Timer() With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    ' Every open form except the main one is treated as a message
                                    ' box. The ToArray copy is needed because closing a form
                                    ' changes OpenForms during the loop.
                                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToArray()
                                        messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        form.btnSearch.PerformClick()
        ' Disposing stops the ticks once the click has returned, so a later search starts with no
        ' timer left running.
        closer.Dispose()
        Dim lines = form.lstResults.Items.Cast(Of String)().ToArray()
        ' Ordinal order makes the expected arrays independent of scan order; a line starting with
        ' " - " sorts before one starting with a title such as "Both", because a space is below
        ' every letter.
        Array.Sort(lines, StringComparer.Ordinal)
        Return lines
    End Function

    <Fact>
    Public Sub ProgramStartsWithTheSearchWindow()
        Assert.Equal("Search 0.01", form.Text)
        Assert.NotNull(form.Icon)
    End Sub

    <Fact>
    Public Sub SelectedFolderAndItsSubfoldersAreSearched()
        Dim inside = Write("chosen/sub/in.txt", "apple")
        Write("other.txt", "apple")
        SelectFolder(Path.Combine(folder, "chosen"))
        ' other.txt sits outside the chosen folder, so only the nested file appears.
        Assert.Equal({$" - {inside} (Matches: 1)"}, Search("apple"))
    End Sub

    <Fact>
    Public Sub AnyWordsListsFilesWithAnyKeywordAndSumsTheirCounts()
        Dim both = Write("both.txt", "Apple banana apple")
        Dim one = Write("one.txt", "banana")
        Write("none.txt", "cherry.")
        ' "Apple banana apple" counts 3, two apples ignoring case plus one banana, while none.txt
        ' has neither word.
        Assert.Equal({$" - {both} (Matches: 3)", $" - {one} (Matches: 1)"}, Search("apple banana", form.rbAnyWords))
        Assert.Equal("Searched 2 files.", form.lblStatus.Text)
        ' No option is passed, so Any words stays checked, and the doubled space gives the same
        ' keywords.
        Assert.Equal({$" - {both} (Matches: 3)", $" - {one} (Matches: 1)"}, Search("apple  banana"))
        Assert.Equal({"No results found."}, Search("durian"))
    End Sub

    <Fact>
    Public Sub AllWordsListsOnlyFilesWithEveryKeyword()
        Dim both = Write("both.txt", "Apple banana apple")
        Write("one.txt", "banana")
        Dim page = Write("page.html", "<title>Both</title>apple banana")
        Write("half.html", "<title>Half</title>banana")
        ' page.html counts 2 from its body and shows its title first, while half.html and one.txt
        ' lack "apple".
        Assert.Equal({$" - {both} (Matches: 3)", $"Both - {page} (Matches: 2)"}, Search("apple banana", form.rbAllWords))
    End Sub

    <Fact>
    Public Sub KeywordsEndingInASymbolMatchOutsideLongerWords()
        Dim text = Write("a.txt", "I write c# daily" & vbLf & "and C#" & vbLf & "not abc# nor c#d")
        ' Only "c# daily" and "C#" count, while "abc#" and "c#d" do not, giving 2.
        Assert.Equal({$" - {text} (Matches: 2)"}, Search("c#"))
    End Sub

    <Fact>
    Public Sub PhraseIsOneKeyword()
        Dim phrase = Write("phrase.txt", "an apple banana split")
        Write("apart.txt", "banana apple")
        ' apart.txt has both words, but in the other order, so the phrase does not match.
        Assert.Equal({$" - {phrase} (Matches: 1)"}, Search("apple banana", form.rbPhrase))
    End Sub

    <Fact>
    Public Sub HtmlLikePagesShowTheirTitle()
        Dim page = Write("page.shtml", "<html><TITLE> Fruit </TITLE>apple</html>")
        Dim untitled = Write("untitled.htm", "<title>apple, never closed")
        Dim text = Write("notes.txt", "<title>Notes</title>apple")
        ' The TITLE tag is matched regardless of case and its text trimmed, an unclosed title
        ' gives none, and a .txt file shows no title even with the tag.
        Assert.Equal({$" - {text} (Matches: 1)", $" - {untitled} (Matches: 1)", $"Fruit - {page} (Matches: 1)"}, Search("apple"))
    End Sub

    <Fact>
    Public Sub UnreadableFileIsReportedAndTheScanGoesOn()
        Dim readable = Write("a.txt", "apple")
        Directory.CreateDirectory(Path.Combine(folder, "sub"))
        ' The link points to a file that does not exist, so reading it fails; this needs the ln
        ' command on the test machine.
        Process.Start("ln", $"-s missing {Path.Combine(folder, "sub", "gone.txt")}").WaitForExit()
        Assert.Equal({$" - {readable} (Matches: 1)"}, Search("apple"))
        Assert.StartsWith("Error reading files: ", Assert.Single(messages))
    End Sub

    <Fact>
    Public Sub EscapeCancelsTheSearch()
        Write("a.txt", "apple")
        ' Escape reaches the focused search box while the scan lets the form handle its messages.
        form.BeginInvoke(Sub() form.txtSearch.WindowTarget.OnMessage(Message.Create(form.txtSearch.Handle, &H100, New IntPtr(Keys.Escape), IntPtr.Zero)))
        ' The posted Escape runs only once the scan yields to the message loop, so nothing is
        ' listed.
        Assert.Equal({"No results found."}, Search("apple"))
        Assert.Equal("Cancelled!", form.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub EmptySearchTextAsksForAKeyword()
        Write("a.txt", "apple")
        ' Whitespace-only text lists nothing, shows the prompt, and leaves Search enabled.
        Assert.Empty(Search("   "))
        Assert.Equal({"Please enter at least one keyword to search"}, messages)
        Assert.True(form.btnSearch.Enabled)
    End Sub
End Class
