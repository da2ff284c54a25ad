<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.rbAllWords = New System.Windows.Forms.RadioButton()
        Me.rbAnyWords = New System.Windows.Forms.RadioButton()
        Me.rbPhrase = New System.Windows.Forms.RadioButton()
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnSelectFolder = New System.Windows.Forms.Button()
        Me.txtFolderPath = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(91, 55)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(785, 27)
        Me.txtSearch.TabIndex = 0
        '
        'btnSearch
        '
        Me.btnSearch.AutoSize = True
        Me.btnSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSearch.Location = New System.Drawing.Point(12, 52)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(73, 30)
        Me.btnSearch.TabIndex = 1
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'rbAllWords
        '
        Me.rbAllWords.AutoSize = True
        Me.rbAllWords.Location = New System.Drawing.Point(91, 88)
        Me.rbAllWords.Name = "rbAllWords"
        Me.rbAllWords.Size = New System.Drawing.Size(111, 24)
        Me.rbAllWords.TabIndex = 2
        Me.rbAllWords.TabStop = True
        Me.rbAllWords.Text = "All Words"
        Me.rbAllWords.UseVisualStyleBackColor = True
        '
        'rbAnyWords
        '
        Me.rbAnyWords.AutoSize = True
        Me.rbAnyWords.Location = New System.Drawing.Point(208, 88)
        Me.rbAnyWords.Name = "rbAnyWords"
        Me.rbAnyWords.Size = New System.Drawing.Size(111, 24)
        Me.rbAnyWords.TabIndex = 3
        Me.rbAnyWords.TabStop = True
        Me.rbAnyWords.Text = "Any Words"
        Me.rbAnyWords.UseVisualStyleBackColor = True
        '
        'rbPhrase
        '
        Me.rbPhrase.AutoSize = True
        Me.rbPhrase.Location = New System.Drawing.Point(335, 88)
        Me.rbPhrase.Name = "rbPhrase"
        Me.rbPhrase.Size = New System.Drawing.Size(84, 24)
        Me.rbPhrase.TabIndex = 4
        Me.rbPhrase.TabStop = True
        Me.rbPhrase.Text = "Phrase"
        Me.rbPhrase.UseVisualStyleBackColor = True
        '
        'lstResults
        '
        Me.lstResults.FormattingEnabled = True
        Me.lstResults.HorizontalScrollbar = True
        Me.lstResults.ItemHeight = 20
        Me.lstResults.Location = New System.Drawing.Point(12, 129)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.ScrollAlwaysVisible = True
        Me.lstResults.Size = New System.Drawing.Size(864, 484)
        Me.lstResults.TabIndex = 5
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 628)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(27, 20)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "OK"
        '
        'btnSelectFolder
        '
        Me.btnSelectFolder.AutoSize = True
        Me.btnSelectFolder.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSelectFolder.Location = New System.Drawing.Point(12, 9)
        Me.btnSelectFolder.Name = "btnSelectFolder"
        Me.btnSelectFolder.Size = New System.Drawing.Size(136, 30)
        Me.btnSelectFolder.TabIndex = 7
        Me.btnSelectFolder.Text = "Select Folder"
        Me.btnSelectFolder.UseVisualStyleBackColor = True
        '
        'txtFolderPath
        '
        Me.txtFolderPath.Location = New System.Drawing.Point(145, 11)
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.Size = New System.Drawing.Size(731, 27)
        Me.txtFolderPath.TabIndex = 8
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(891, 657)
        Me.Controls.Add(Me.txtFolderPath)
        Me.Controls.Add(Me.btnSelectFolder)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.rbPhrase)
        Me.Controls.Add(Me.rbAnyWords)
        Me.Controls.Add(Me.rbAllWords)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Font = New System.Drawing.Font("Consolas", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search 0.01"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtSearch As TextBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents rbAllWords As RadioButton
    Friend WithEvents rbAnyWords As RadioButton
    Friend WithEvents rbPhrase As RadioButton
    Friend WithEvents lstResults As ListBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents btnSelectFolder As Button
    Friend WithEvents txtFolderPath As TextBox
End Class
