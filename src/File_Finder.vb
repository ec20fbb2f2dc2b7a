Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Lets the user pick a font file from a tree of the device's folders, copy it into \Windows and
''' optionally restart the device.
''' </summary>
Public Class File_Finder

    Private Const icoOpen As Integer = 0
    Private Const icoClose As Integer = 1
    Private Const icoFile As Integer = 2
    Dim copy As Boolean = True
    Dim fileName As String
    Dim pathName As String
    Dim EXT As Object
    Dim EXTLEN As Object
    <DllImport("CoreDll.dll", EntryPoint:="KernelIoControl", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
Public Shared Function KernelIoControl(ByVal dwIoControlCode As Integer, _
   ByVal lpInBuf As IntPtr, _
   ByVal nInBufSize As Integer, _
   ByVal lpOutBuf As IntPtr, _
   ByVal nOutBufSize As Integer, _
   ByRef lpBytesReturned As Integer) As Integer
    End Function
    Public Sub File_Finder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim rootNode As TreeNode
        TreeView1.Nodes.Clear()
        rootNode = New TreeNode()
        Try
            ' add root node for tree
            rootNode.ImageIndex = icoClose
            rootNode.SelectedImageIndex = icoOpen
            ' Child FullPaths start with a doubled backslash, such as "\\Windows", because this
            ' text is joined with the "\" path separator.
            rootNode.Text = "\"      ' use CHR$(92) for "\"
            TreeView1.Nodes.Add(rootNode)
            ' add dummy node (empty) to enable "+" sign
            ' if no dummy node, no "+" sign and not expandable
            rootNode.Nodes.Add("")
            TreeView1.SelectedNode = rootNode

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, _
    ByVal e As TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand

        ' File nodes have no dummy child and are never listed as folders.
        If e.Node.ImageIndex = icoFile Then Exit Sub ' file => done
        Try
            ' remove current dummy node
            e.Node.Nodes.Clear()
            ' get the contents of the current directory
            displayChildNodes(e.Node)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' A folder's icons are only reset when the listing added at least one node.
        If e.Node.GetNodeCount(False) > 0 Then
            e.Node.ImageIndex = icoClose
            e.Node.SelectedImageIndex = icoOpen
        End If
    End Sub

    Private Sub displayChildNodes(ByVal parentNode As TreeNode)

        Dim folderNode As TreeNode
        Dim fileNode As TreeNode
        Dim directoryInfo As DirectoryInfo
        Dim fileInfo As FileInfo

        ' display an hourglass while retrieving files
        Cursor.Current = Cursors.WaitCursor
        ' get the contents of the current directory
        Dim startFolder As DirectoryInfo
        startFolder = New DirectoryInfo(stripExtraSlash(parentNode.FullPath))
        ' add the folders to the parent node as child folder nodes
        Try
            ' Folders and files are listed in separate Try blocks, so failing to list one still
            ' shows the other.
            For Each directoryInfo In startFolder.GetDirectories()
                folderNode = New TreeNode
                folderNode.Text = directoryInfo.Name
                folderNode.ImageIndex = icoClose
                folderNode.SelectedImageIndex = icoOpen
                ' The folder gets its dummy child after it is added, so it shows a "+" until it is
                ' expanded.
                parentNode.Nodes.Add(folderNode)
                ' add a dummy file node to show that folder is expandable
                ' when user clicks on "+" next to it
                ' if no dummy node, folder is not expandable
                folderNode.Nodes.Add("")
            Next directoryInfo

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' add the files to the parent node as noncollapsible file nodes
        ' only display files with the font extensions
        Try
            For Each fileInfo In startFolder.GetFiles()
                If fileInfo.Extension = ING_Font.ext1 Or fileInfo.Extension = ING_Font.ext2 Then
                    fileNode = New TreeNode
                    fileNode.Text = fileInfo.Name
                    fileNode.ImageIndex = icoFile
                    fileNode.SelectedImageIndex = icoFile
                    parentNode.Nodes.Add(fileNode)
                End If
            Next fileInfo
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' done, so display normal cursor
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Drops one leading backslash: "\\Windows\a.ttf" becomes "\Windows\a.ttf", and the root "\" is
    ''' kept as it is.
    ''' </summary>
    Function stripExtraSlash(ByVal str As String) As String

        If str.Length > 1 And Mid(str, 1, 1) = "\" Then
            Return Mid(str, 2, str.Length - 1)
        Else
            Return str
        End If

    End Function

    Private Sub Ritorna_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Ritorna.Click
        Me.Close()
    End Sub

    Private Sub Importa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Importa.Click
        pathName = stripExtraSlash(TreeView1.SelectedNode.FullPath)
        fileName = TreeView1.SelectedNode.Text
        ' True overwrites a file of the same name already in \Windows. A folder can't be copied, and
        ' a font of \Windows copied onto itself would be emptied: either shows the error instead.
        Try
            If StrComp(pathName, "\Windows\" & fileName, CompareMethod.Text) = 0 Then Throw New IOException(pathName & " is already in \Windows")
            System.IO.File.Copy(pathName, "\Windows\" & fileName, True)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Exit Sub
        End Try
        Dim fileNode As TreeNode
        fileNode = New TreeNode
        fileNode.Text = fileName
        fileNode.ImageIndex = icoFile
        fileNode.SelectedImageIndex = icoFile
        ' The copy stands in \Windows, so its node goes under that folder.
        Dim windowsNode As TreeNode
        For Each windowsNode In TreeView1.Nodes(0).Nodes
            If windowsNode.Text = "Windows" Then windowsNode.Nodes.Add(fileNode)
        Next windowsNode
        ' Answering No closes the window without the restart.
        If MsgBox("Importation Happened with success. To visualize the new FONT to restart the System", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Me.Close()
            Exit Sub
        End If

        Dim dwIoControlCode As Integer = 16842812
        Dim lpInBuf As IntPtr = IntPtr.Zero
        Dim nInBufSize As Integer = 0
        Dim lpOutBuf As IntPtr = IntPtr.Zero
        Dim nOutBufSize As Integer = 0
        Dim lpBytesReturned As Integer = 0
        KernelIoControl(dwIoControlCode, lpInBuf, nInBufSize, lpOutBuf, nOutBufSize, lpBytesReturned)


    End Sub


    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Skips the first backslash, so "\\Windows\a.ttf" shows as "\Windows\a.ttf".
        txtTREE.Text = Mid$(TreeView1.SelectedNode.FullPath, 2)
        ' Takes the last four characters: "arial.ttf" gives 9 - 3 = 6, and Mid from 6 gives
        ' ".ttf". Names of four characters or fewer leave txtFILE unchanged.
        EXTLEN = Len(TreeView1.SelectedNode.Text) - 3
        If EXTLEN > 1 Then
            EXT = Mid$(TreeView1.SelectedNode.Text, EXTLEN)
            If EXT = ING_Font.ext1 Or EXT = ING_Font.ext2 Then
                txtFILE.Text = TreeView1.SelectedNode.Text
            Else
                txtFILE.Text = ""
            End If
        End If
    End Sub

End Class
