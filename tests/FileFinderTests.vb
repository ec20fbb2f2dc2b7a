''' <summary>
''' Tests of File_Finder's start, tree, selection and menus, on folders and files that each test
''' makes under /tmp, walked from the tree's root "\" as a user expands it (MONO_IOMAP=all maps
''' "\" to "/").
''' </summary>
Public Class FileFinderTests
    Implements IDisposable

    ''' <summary>
    ''' Eight hex digits from a new GUID after "cc" give each test instance its own folder and font
    ''' name. Ordinally the font name then sorts between "b.ttc" and "inner".
    ''' </summary>
    Private ReadOnly name As String = "cc" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly folder As String = "/tmp/" & name
    Private ReadOnly form As New File_Finder
    ''' <summary>
    ''' Ticks every 100 ms so that a message box opened during a test is answered shortly
    ''' afterwards.
    ''' </summary>
    Private ReadOnly boxes As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Import sets this before clicking, so that the restart box gets Yes or No.
    ''' </summary>
    Private answer As DialogResult = DialogResult.OK
    Private answered As Integer

    Public Sub New()
        Directory.CreateDirectory(folder & "/fonts/inner")
        Directory.CreateDirectory(folder & "/empty")
        For Each file In {name & ".ttf", "b.ttc", "c.txt", "d.TTF"}
            System.IO.File.WriteAllText(folder & "/fonts/" & file, file)
        Next
        ' Answers each message box that opens, as a user would.
        AddHandler boxes.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' Every open form other than the main window counts as a
                                       ' box. Setting its DialogResult closes it, and answered
                                       ' counts each one for the asserts.
                                       If box IsNot form Then box.DialogResult = answer : answered += 1
                                   Next
                               End Sub
        boxes.Start()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        boxes.Dispose()
        form.Dispose()
        Directory.Delete(folder, True)
        ' Removes the copy that Import leaves in /Windows. If there is no copy, nothing is
        ' deleted.
        System.IO.File.Delete("/Windows/" & name & ".ttf")
    End Sub

    ' Expands the tree from its root down to a folder of this machine.
    Private Function Open(path As String) As TreeNode
        Dim node = form.TreeView1.Nodes(0)
        node.Expand()
        ' Dropping empty entries makes "/tmp/x" walk "tmp" then "x" below the root "\".
        For Each part In path.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            node = Child(node, part)
            node.Expand()
        Next
        Return node
    End Function

    Private Function Child(node As TreeNode, text As String) As TreeNode
        ' Single throws when no child, or more than one child, has this text, so a wrong tree
        ' fails the test here.
        Return node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = text)
    End Function

    Private Function Names(node As TreeNode) As String()
        ' Sorts ordinally so the asserts don't depend on the order the tree adds nodes.
        Return node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub Start_ShowsTheRootSelectedAndExpandable()
        Dim root = form.TreeView1.Nodes.Cast(Of TreeNode).Single()
        Assert.Equal("Import New Font", form.Text)
        Assert.Equal("\", root.Text)
        Assert.Same(root, form.TreeView1.SelectedNode)
        ' Before any expand the root holds one child node, just as the unexpanded "inner" folder
        ' does below.
        Assert.Equal(1, root.Nodes.Count)
    End Sub

    <Fact>
    Public Sub Browse_ListsFoldersAndOnlyFontFiles()
        Dim fonts = Open(folder & "/fonts")
        ' "c.txt" and "d.TTF" are missing from the list, so the match against ".ttf" and ".ttc" is
        ' case-sensitive.
        Assert.Equal({"b.ttc", name & ".ttf", "inner"}, Names(fonts))
        Assert.Equal(1, Child(fonts, "inner").Nodes.Count)
        Assert.Empty(Open(folder & "/empty").Nodes)
        Assert.Equal(0, answered)
    End Sub

    <Fact>
    Public Sub Browse_AVanishedFolderShowsItsErrorAndTheTreeGoesOn()
        Dim parent = Open(folder)
        Directory.Delete(folder & "/empty")
        Child(parent, "empty").Expand()
        ' Expanding the deleted folder raised two boxes, and the tree stays usable afterwards.
        Assert.Equal(2, answered)
        Assert.Empty(Child(parent, "empty").Nodes)
        Child(parent, "fonts").Expand()
        Assert.Equal(3, Child(parent, "fonts").Nodes.Count)
    End Sub

    <Fact>
    Public Sub Select_ShowsThePathAboveAndTheFontBelow()
        Dim fonts = Open(folder & "/fonts")
        form.TreeView1.SelectedNode = Child(fonts, name & ".ttf")
        ' The path is the node texts from the root "\" joined by backslashes.
        Assert.Equal("\tmp\" & name & "\fonts\" & name & ".ttf", form.txtTREE.Text)
        Assert.Equal(name & ".ttf", form.txtFILE.Text)
        form.TreeView1.SelectedNode = Child(fonts, "inner")
        ' Selecting a folder clears the file box.
        Assert.Equal("", form.txtFILE.Text)
    End Sub

    ' Clicks Import on the chosen font and answers the restart box.
    Private Sub Import(result As DialogResult)
        form.TreeView1.SelectedNode = Child(Open(folder & "/fonts"), name & ".ttf")
        answer = result
        form.Menu.MenuItems(0).PerformClick()
        ' Only the restart box appears, and the font's text shows it was copied as is.
        Assert.Equal(1, answered)
        Assert.Equal(name & ".ttf", System.IO.File.ReadAllText("/Windows/" & name & ".ttf"))
    End Sub

    <Fact>
    Public Sub Import_AnsweredNo_CopiesIntoWindowsAndCloses()
        Import(DialogResult.No)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Import_AnsweredYes_OverwritesAndRestartsThroughCoreDll()
        ' A file already present shows that Import overwrites it.
        System.IO.File.WriteAllText("/Windows/" & name & ".ttf", "old")
        Import(DialogResult.Yes)
        Assert.False(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Import_OfAFolderOrAFontOfWindowsShowsTheErrorAndKeepsTheFont()
        ' With only the root selected, Import raises the first error box. Importing a font already
        ' in /Windows raises the second and leaves "old" in place.
        form.Menu.MenuItems(0).PerformClick()
        System.IO.File.WriteAllText("/Windows/" & name & ".ttf", "old")
        form.TreeView1.SelectedNode = Child(Open("/Windows"), name & ".ttf")
        form.Menu.MenuItems(0).PerformClick()
        Assert.Equal(2, answered)
        Assert.Equal("old", System.IO.File.ReadAllText("/Windows/" & name & ".ttf"))
        Assert.False(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheWindow()
        ' The second menu item is Exit.
        form.Menu.MenuItems(1).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

End Class
