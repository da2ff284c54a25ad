' Searches the files in a chosen folder and all of its subfolders for typed keywords, then lists
' the files that match. A Search click resets the shared state and splits the text into keywords.
' It then walks the folder tree by calling SearchFiles recursively and fills the list through
' DisplayResults. For .htm, .html, .asp and .shtml files the walk also pulls the title and meta
' description through GetMetaTag. Pressing Escape sets isCancel, which the walk checks between
' files and between subfolders.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class Form1
    Private searchResults As New List(Of SearchResult)
    ''' <summary>
    ''' Searches start from the application's own folder until another folder is picked.
    ''' </summary>
    Private searchFolderPath As String = Application.StartupPath
    ''' <summary>
    ''' Filled by btnSearch_Click before SearchFiles reads it, so SearchFiles depends on that order.
    ''' </summary>
    Private searchWords() As String
    ''' <summary>
    ''' Set by Escape in Form1_KeyDown and cleared at the start of each search.
    ''' </summary>
    Private isCancel As Boolean
    Const RecordsPerPage As Integer = 10
    Private Sub btnSelectFolder_Click(sender As Object, e As EventArgs) Handles btnSelectFolder.Click
        Using folderDialog As New FolderBrowserDialog()
            folderDialog.Description = "Select the folder to search"
            folderDialog.RootFolder = Environment.SpecialFolder.MyComputer
            If folderDialog.ShowDialog() = DialogResult.OK Then
                searchFolderPath = folderDialog.SelectedPath
                txtFolderPath.Text = searchFolderPath
            End If
        End Using
    End Sub
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The search runs on the UI thread and pumps messages through DoEvents, so the button
        ' stays disabled to keep a second click from starting a nested search.
        btnSearch.Enabled = False
        isCancel = False
        lstResults.Items.Clear()
        lblStatus.Text = ""
        searchResults.Clear()
        Dim searchText As String = txtSearch.Text.Trim()

        ' Check if the search text is empty
        If String.IsNullOrEmpty(searchText) Then
            MessageBox.Show("Please enter at least one keyword to search")
            btnSearch.Enabled = True
            Return
        End If

        ' Get the search words based on the selected search type
        If rbPhrase.Checked Then
            ' Phrase mode keeps the trimmed text as one keyword, so "red car" matches only that
            ' exact sequence.
            searchWords = {searchText}
        Else
            ' Runs of spaces give no empty keywords, so "red  car" becomes "red" and "car".
            searchWords = searchText.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        End If

        SearchFiles(New DirectoryInfo(searchFolderPath))


        DisplayResults()
        btnSearch.Enabled = True
    End Sub
    Private Sub SearchFiles(folder As DirectoryInfo)
        Try
            For Each fileItem As FileInfo In folder.GetFiles()
                ' Lets a pending Escape key press reach Form1_KeyDown between files.
                Application.DoEvents()
                If isCancel Then
                    lblStatus.Text = "Cancelled!"
                    ' Exit Sub leaves only this folder. isCancel stays set, so each caller stops
                    ' before its next subfolder.
                    Exit Sub
                End If
                'search inside the html file
                If fileItem.Extension.Equals(".htm", StringComparison.OrdinalIgnoreCase) OrElse fileItem.Extension.Equals(".html", StringComparison.OrdinalIgnoreCase) OrElse fileItem.Extension.Equals(".asp", StringComparison.OrdinalIgnoreCase) OrElse fileItem.Extension.Equals(".shtml", StringComparison.OrdinalIgnoreCase) Then
                    Dim content As String = File.ReadAllText(fileItem.FullName)
                    Dim title As String = GetMetaTag(content, "<title>", "</title>")
                    ' Two end markers are tried, one for a tag closed with "> and one for a tag
                    ' closed with " />.
                    Dim description As String = GetMetaTag(content, "<meta name=""description"" content=""", """>")
                    Dim description2 As String = GetMetaTag(content, "<meta name=""description"" content=""", """ />")
                    ' When both are found the shorter one is kept. For example, with content="abc"
                    ' /> followed later by <a href="x">, the "> search runs on to the link and
                    ' gives a long text, while the " /> search gives abc.
                    If description2 <> "" AndAlso description2.Length < description.Length Then description = description2
                    ' Count the number of matches
                    Dim totalMatches As Integer = 0
                    For Each keyword As String In searchWords
                        ' A keyword matches where no letter, digit or underscore stands right before
                        ' or after it, so one that ends in a symbol, such as "c#", is found too.
                        Dim keywordRegex As New Regex("(?<!\w)" & Regex.Escape(keyword) & "(?!\w)", RegexOptions.IgnoreCase)
                        Dim matches As MatchCollection = keywordRegex.Matches(content)
                        ' Counts are summed across keywords. With All Words, a keyword that does not
                        ' occur leaves the file out; otherwise any single keyword lists it.
                        If rbAllWords.Checked AndAlso matches.Count = 0 Then
                            totalMatches = 0
                            Exit For
                        End If
                        totalMatches += matches.Count
                    Next

                    ' Add the search result to the list if there are matches
                    If totalMatches > 0 Then
                        searchResults.Add(New SearchResult() With {
                        .Title = title,
                        .Path = fileItem.FullName,
                        .Description = description,
                        .MatchesCount = totalMatches
                    })
                    End If
                Else
                    ' Search for the keywords in the file
                    Dim content As String = File.ReadAllText(fileItem.FullName)
                    Dim totalMatches As Integer = 0
                    For Each keyword As String In searchWords
                        Dim keywordRegex As New Regex("(?<!\w)" & Regex.Escape(keyword) & "(?!\w)", RegexOptions.IgnoreCase)
                        Dim matches As MatchCollection = keywordRegex.Matches(content)
                        If rbAllWords.Checked AndAlso matches.Count = 0 Then
                            totalMatches = 0
                            Exit For
                        End If
                        totalMatches += matches.Count
                    Next

                    ' Add the search result to the list if there are matches
                    If totalMatches > 0 Then
                        searchResults.Add(New SearchResult() With {
                        .Title = "",
                        .Path = fileItem.FullName,
                        .Description = "",
                        .MatchesCount = totalMatches
                    })
                    End If
                End If

            Next

            ' Search files in the subfolders
            For Each subFolder As DirectoryInfo In folder.GetDirectories()
                ' Once Escape is pressed, no further subfolders are entered at any level of the
                ' recursion.
                If isCancel Then Exit For
                SearchFiles(subFolder)
            Next
        Catch ex As Exception
            ' One unreadable file or folder abandons the rest of this folder, including its
            ' subfolders, but the caller goes on with the sibling folders.
            MessageBox.Show("Error reading files: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed text between the first startTag and the next endTag after it, matched
    ''' without regard to case, and returns an empty string if either tag is missing. For example,
    ''' "&lt;TITLE&gt; Home &lt;/title&gt;" gives "Home".
    ''' </summary>
    Private Function GetMetaTag(content As String, startTag As String, endTag As String) As String
        Dim startIndex As Integer = content.IndexOf(startTag, StringComparison.OrdinalIgnoreCase)
        If startIndex < 0 Then
            Return ""
        End If

        startIndex += startTag.Length
        ' The search for the end tag begins after the start tag, so an end tag that appears
        ' earlier in the text is ignored.
        Dim endIndex As Integer = content.IndexOf(endTag, startIndex, StringComparison.OrdinalIgnoreCase)
        If endIndex < 0 Then
            Return ""
        End If

        Return content.Substring(startIndex, endIndex - startIndex).Trim()
    End Function

    ''' <summary>
    ''' Shows one line per matching file in the order the walk found them; Description is collected
    ''' but not shown.
    ''' </summary>
    Private Sub DisplayResults()
        If searchResults.Count = 0 Then
            lstResults.Items.Add("No results found.")
        Else
            For Each result As SearchResult In searchResults
                lstResults.Items.Add($"{result.Title} - {result.Path} (Matches: {result.MatchesCount})")
            Next
            ' The number shown is the count of matching files, not of all files searched.
            lblStatus.Text = $"Searched {searchResults.Count} files."
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Sets the list's scrollable width to 2000 pixels so long paths can be scrolled into view.
        lstResults.HorizontalExtent = 2000
        ' The form receives Escape before the focused control, so cancelling works from any
        ' control.
        Me.KeyPreview = True
    End Sub

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            isCancel = True
        End If
    End Sub
End Class

''' <summary>
''' Holds one matching file; MatchesCount is the sum of matches over all keywords.
''' </summary>
Public Class SearchResult
    Public Property Title As String
    Public Property Path As String
    Public Property Description As String
    Public Property MatchesCount As Integer
End Class
