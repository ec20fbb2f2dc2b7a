<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class File_Finder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.Importa = New System.Windows.Forms.MenuItem()
        Me.Ritorna = New System.Windows.Forms.MenuItem()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.txtTREE = New System.Windows.Forms.Label()
        Me.txtFILE = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.Importa)
        Me.mainMenu1.MenuItems.Add(Me.Ritorna)
        '
        'Importa
        '
        Me.Importa.Text = "Import"
        '
        'Ritorna
        '
        Me.Ritorna.Text = "Exit"
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.Location = New System.Drawing.Point(0, 40)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(240, 196)
        Me.TreeView1.TabIndex = 3
        '
        'txtTREE
        '
        Me.txtTREE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTREE.Location = New System.Drawing.Point(3, 11)
        Me.txtTREE.Name = "txtTREE"
        Me.txtTREE.Size = New System.Drawing.Size(234, 26)
        '
        'txtFILE
        '
        Me.txtFILE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFILE.Location = New System.Drawing.Point(3, 239)
        Me.txtFILE.Name = "txtFILE"
        Me.txtFILE.Size = New System.Drawing.Size(234, 20)
        '
        'File_Finder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.txtFILE)
        Me.Controls.Add(Me.txtTREE)
        Me.Controls.Add(Me.TreeView1)
        Me.Menu = Me.mainMenu1
        Me.Name = "File_Finder"
        Me.Text = "Import New Font"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents txtTREE As System.Windows.Forms.Label
    Public WithEvents txtFILE As System.Windows.Forms.Label
    Friend WithEvents Importa As System.Windows.Forms.MenuItem
    Friend WithEvents Ritorna As System.Windows.Forms.MenuItem
End Class
