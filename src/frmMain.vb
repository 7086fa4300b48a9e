''' <summary>
''' Lets the user browse folders from the root and pick one file, leaving the result in lblFile for
''' the caller to read after the dialog closes. LoadCurDirectories shows a folder: it sets curpath,
''' fills lvDirectory, writes curpath to lblFile and then calls LoadCurFiles to fill lvFile.
''' Clicking a folder appends its name to curpath and reloads, while LoadLastDirectory climbs by
''' rebuilding curpath without its last part. Choosing a file puts curpath plus its name in lblFile,
''' Cancel empties it, and Select just closes.
''' </summary>
Friend Class frmMain
    ''' <summary>
    ''' The current folder, built from list names: "\" for the root, otherwise like "\Windows\Fonts"
    ''' with no trailing separator.
    ''' </summary>
    Private curpath As String = "\"
    Friend mFilter As String = ""

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' An empty label is how the caller learns that nothing was chosen.
        lblFile.Text = ""
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Me.Close()
    End Sub

    Private Sub btnCDUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCDUP.Click
        LoadLastDirectory()
    End Sub

    Private Sub btnRoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRoot.Click
        LoadCurDirectories("\")
    End Sub
    Private Sub LoadCurDirectories(ByVal path As String)
        lvDirectory.Clear()
        ' The cursor goes back to the default only at the end of LoadCurFiles.
        Cursor.Current = Cursors.WaitCursor
        curpath = path
        Try
            Dim directories() As String = System.IO.Directory.GetDirectories(path)
            Dim dircount As Integer = directories.Length
            Dim ITM(dircount) As ListViewItem
            Dim i As Integer
            For i = 0 To dircount - 1
                ITM(i) = New ListViewItem
                ITM(i).Text = GetName(directories(i))
                ITM(i).ImageIndex = 0
                lvDirectory.Items.Add(ITM(i))
            Next
        Catch e As System.Exception When TypeOf e Is System.IO.DirectoryNotFoundException OrElse TypeOf e Is System.UnauthorizedAccessException
            ' The folder is gone, for example a removed storage card, or may not be read: list its
            ' parent instead.
            LoadLastDirectory()
            Exit Sub
        End Try
        ' Until a file is picked, the label holds the folder, so pressing Select now returns the
        ' folder path.
        lblFile.Text = curpath
        LoadCurFiles(path)
    End Sub
    Private Sub LoadCurFiles(ByVal path As String)
        lvFile.Clear()
        Dim filecount As Integer
        Dim files() As String = System.IO.Directory.GetFiles(path)
        filecount = files.Length
        Dim ITM(filecount) As ListViewItem
        Dim i As Integer
        For i = 0 To filecount - 1
            ITM(i) = New ListViewItem
            ITM(i).Text = GetName(files(i))
            ITM(i).ImageIndex = 1
            ' The filter, trimmed and in any letter case, is compared with the text between the
            ' first and second dot, without a dot of its own: "a.TXT" matches "txt", and "a.b.txt"
            ' is tested against "b".
            If mFilter.Trim <> "" Then
                Dim tmp() As String = ITM(i).Text.Split(".")
                If tmp.Length > 1 AndAlso LCase(tmp(1)) = LCase(mFilter.Trim) Then lvFile.Items.Add(ITM(i))
            Else
                lvFile.Items.Add(ITM(i))
            End If
        Next
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub LoadLastDirectory()
        Dim ltr As Char
        Dim count As Integer = 0
        ' Counts the separators in curpath, one per level: "\Windows\Fonts" gives 2.
        For i As Integer = 1 To curpath.Length
            ltr = CChar(Mid$(curpath, i, 1))
            If ltr = "\" Then count += 1
        Next
        If count = 1 Then
            LoadCurDirectories("\")
            Exit Sub
        End If
        Dim lastdir As String
        ' Splitting "\Windows\Fonts" gives "", "Windows" and "Fonts". Joining the first count (2)
        ' parts gives "\Windows", the parent.
        Dim par() As String = curpath.Split("\")
        For i As Integer = 0 To count - 1
            If i = 0 Then
                lastdir = lastdir + par(i)
            Else
                lastdir = lastdir + "\" + par(i)
            End If
        Next
        LoadCurDirectories(lastdir)
    End Sub
    Private Sub lvFile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFile.SelectedIndexChanged
        Dim indices As ListView.SelectedIndexCollection = lvFile.SelectedIndices
        If indices.Count <= 0 Then
            Exit Sub
        End If
        Dim indexNumber As Integer
        Dim item As String
        ' Only the last selected item's text survives the loop.
        For Each indexNumber In indices
            item = lvFile.Items(indexNumber).Text
        Next
        lblFile.Text = curpath + item
    End Sub
    Private Sub lvDirectory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDirectory.SelectedIndexChanged
        Dim indices As ListView.SelectedIndexCollection = lvDirectory.SelectedIndices
        If indices.Count <= 0 Then
            Exit Sub
        End If
        Dim indexNumber As Integer
        Dim item As String
        For Each indexNumber In indices
            item = lvDirectory.Items(indexNumber).Text
        Next
        ' In a subfolder each name already starts with "\" (see GetName), so "\Windows" plus
        ' "\Fonts" becomes "\Windows\Fonts". In the root, "\" plus "Windows" gives "\Windows".
        LoadCurDirectories(curpath + item)
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCurDirectories("\")
    End Sub
    Private Function GetName(ByVal path As String) As String
        ' The file system may join names with its own separator ("/" under Mono): read it as "\".
        path = path.Replace(System.IO.Path.DirectorySeparatorChar, "\")
        Dim i As Integer = path.LastIndexOf("\")
        ' i is the zero-based index of the last "\", while Mid counts from 1. In the root,
        ' "\Windows" gives i = 0, and Mid from 2 returns "Windows". Elsewhere, Mid from i+1 keeps
        ' the separator, so "\Windows\Fonts" gives "\Fonts" and curpath can be joined by plain
        ' concatenation.
        If curpath = "\" Then Return Mid(path, i + 2, path.Length - i)
        Return Mid(path, i + 1, path.Length - i)
    End Function
End Class
