''' <summary>
''' Drives the FileOpenEx dialog end to end over a temporary folder tree that the constructor builds
''' and Dispose removes. Open hands the live form to steps that WhileOpen runs from a timer. The
''' steps pick list items and click buttons found by their text. Once the form has closed, Open
''' returns the dialog's File.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ' A small tree: t\z.txt, t\a\x.txt, t\a\y.log, t\a\v.txt.bak and the folder t\a\b.
    Private ReadOnly tree As String = IO.Path.Combine(IO.Path.GetTempPath(), "t" & Guid.NewGuid().ToString("N"))
    ' The same folder as the component names it, e.g. \tmp\t0123.
    Private ReadOnly t As String = "\" & tree.Trim("/"c).Replace("/"c, "\"c)

    ''' <summary>
    ''' Creating a\b also creates t and t\a, so the files can be written straight away.
    ''' </summary>
    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(tree, "a", "b"))
        For Each name In {"z.txt", "a/x.txt", "a/y.log", "a/v.txt.bak"}
            IO.File.WriteAllText(IO.Path.Combine(tree, name), "")
        Next
    End Sub

    ''' <summary>
    ''' xUnit builds and disposes a new instance for each test, so every test gets its own tree.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(tree, True)
    End Sub

    Private Function Open(ByVal filter As String, ByVal steps As Action(Of Form)) As String
        Dim dialog As New FileOpenEx.FileOpenEx
        If filter IsNot Nothing Then dialog.Filter = filter
        WhileOpen(AddressOf dialog.ShowOpen, steps)
        ' This is read only after WhileOpen returns, once the steps have closed the form.
        Return dialog.File
    End Function

    ' The folders' list when top, else the files' list.
    Private Function Items(ByVal form As Form, ByVal top As Boolean) As IEnumerable(Of ListViewItem)
        ' Sorting by Top makes index 0 the upper list, the folders, and index 1 the lower one, the
        ' files; the form needs at least two ListViews.
        Dim lists = form.Controls.OfType(Of ListView).OrderBy(Function(l) l.Top).ToArray()
        Return lists(If(top, 0, 1)).Items.Cast(Of ListViewItem)
    End Function

    Private Function Names(ByVal form As Form, ByVal top As Boolean) As String()
        Return Items(form, top).Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray()
    End Function

    Private Sub Pick(ByVal form As Form, ByVal top As Boolean, ByVal name As String)
        Items(form, top).First(Function(i) i.Text = name).Selected = True
    End Sub

    Private Sub Click(ByVal form As Form, ByVal text As String)
        form.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Sub

    ' Picks the folders of path from the root down: at the root by name, below it as \name.
    Private Sub Enter(ByVal form As Form, ByVal path As String)
        ' For \tmp\t0123\a the parts are "", "tmp", "t0123" and "a"; the loop skips the empty
        ' first part and picks "tmp", then "\t0123", then "\a".
        Dim parts = path.Split("\"c)
        For i = 1 To parts.Length - 1
            Pick(form, True, If(i = 1, "", "\") & parts(i))
        Next
    End Sub

    <Fact>
    Public Sub CancelGivesAnEmptyFile()
        Assert.Equal("", Open(Nothing, Sub(form) Click(form, "Cancel")))
    End Sub

    <Fact>
    Public Sub SelectWithNothingPickedGivesTheFolderAfterListingTheRoot()
        ' Only the root was listed before Select, so the folder given back is the root itself.
        Assert.Equal("\", Open(Nothing,
            Sub(form)
                Assert.Contains("tmp", Names(form, True))
                Click(form, "Select")
            End Sub))
    End Sub

    <Fact>
    Public Sub EnteringFoldersAndPickingAFileGivesItsFullPath()
        Assert.Equal(t & "\a\x.txt", Open(Nothing,
            Sub(form)
                Enter(form, t & "\a")
                Assert.Equal({"\b"}, Names(form, True))
                Assert.Equal({"\v.txt.bak", "\x.txt", "\y.log"}, Names(form, False))
                ' A folder removed after it was listed: picking it lists its parent again.
                IO.Directory.Delete(IO.Path.Combine(tree, "a", "b"))
                Pick(form, True, "\b")
                Assert.Empty(Names(form, True))
                Pick(form, False, "\x.txt")
                Click(form, "Select")
            End Sub))
    End Sub

    <Fact>
    Public Sub UpOneFolderReachesTheRootAndRootButtonListsIt()
        Assert.Equal("\", Open(Nothing,
            Sub(form)
                ' From t\a\b each .. goes up one level: t\a shows the folder \b, t shows the file
                ' \z.txt, the temporary folder shows the tree as \name, and the root shows tmp.
                Enter(form, t & "\a\b")
                Click(form, "..")
                Assert.Equal({"\b"}, Names(form, True))
                Click(form, "..")
                Assert.Equal({"\z.txt"}, Names(form, False))
                Click(form, "..")
                Assert.Contains("\" & IO.Path.GetFileName(tree), Names(form, True))
                Click(form, "..")
                Assert.Contains("tmp", Names(form, True))
                Enter(form, t)
                Click(form, "/")
                Assert.Contains("tmp", Names(form, True))
                Click(form, "Select")
            End Sub))
    End Sub

    <Fact>
    Public Sub FilterListsFilesWhoseTextAfterTheFirstDotMatchesAndBlankListsAll()
        ' "TXT " keeps v.txt.bak and x.txt but drops y.log, so neither the case nor the trailing
        ' blank prevents a match; a single blank lists all three.
        For Each pattern In {"TXT ", " "}
            Open(pattern,
                Sub(form)
                    Enter(form, t & "\a")
                    Assert.Equal(If(pattern = "TXT ", {"\v.txt.bak", "\x.txt"}, {"\v.txt.bak", "\x.txt", "\y.log"}), Names(form, False))
                    Click(form, "Cancel")
                End Sub)
        Next
    End Sub
End Class
