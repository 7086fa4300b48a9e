Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        MyBase.Dispose(Disposing)
    End Sub

    Friend WithEvents lvDirectory As System.Windows.Forms.ListView
    Friend WithEvents lblFile As Label
    Friend WithEvents lvFile As ListView
    Friend WithEvents btnSelect As Button
    Friend WithEvents btnRoot As Button
    Friend WithEvents imgDir As ImageList
    Friend WithEvents btnCDUP As Button
    Friend WithEvents btnCancel As Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As New System.Resources.ResourceManager(GetType(frmMain))
        Me.lvDirectory = New System.Windows.Forms.ListView()
        Me.imgDir = New System.Windows.Forms.ImageList()
        Me.lvFile = New System.Windows.Forms.ListView()
        Me.btnRoot = New System.Windows.Forms.Button()
        Me.btnCDUP = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.lvDirectory.LargeImageList = Me.imgDir
        Me.lvDirectory.Location = New System.Drawing.Point(8, 8)
        Me.lvDirectory.Size = New System.Drawing.Size(224, 104)
        Me.lvDirectory.SmallImageList = Me.imgDir
        Me.lvDirectory.View = System.Windows.Forms.View.List
        Me.imgDir.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.imgDir.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.imgDir.ImageSize = New System.Drawing.Size(16, 16)
        Me.lvFile.LargeImageList = Me.imgDir
        Me.lvFile.Location = New System.Drawing.Point(8, 120)
        Me.lvFile.Size = New System.Drawing.Size(224, 104)
        Me.lvFile.SmallImageList = Me.imgDir
        Me.lvFile.View = System.Windows.Forms.View.List
        Me.btnRoot.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRoot.Location = New System.Drawing.Point(16, 232)
        Me.btnRoot.Size = New System.Drawing.Size(32, 24)
        Me.btnRoot.Text = "/"
        Me.btnCDUP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCDUP.Location = New System.Drawing.Point(56, 232)
        Me.btnCDUP.Size = New System.Drawing.Size(32, 24)
        Me.btnCDUP.Text = ".."
        Me.btnCancel.Location = New System.Drawing.Point(96, 232)
        Me.btnCancel.Size = New System.Drawing.Size(56, 24)
        Me.btnCancel.Text = "Cancel"
        Me.btnSelect.Location = New System.Drawing.Point(160, 232)
        Me.btnSelect.Size = New System.Drawing.Size(56, 24)
        Me.btnSelect.Text = "Select"
        Me.lblFile.Location = New System.Drawing.Point(8, 256)
        Me.lblFile.Size = New System.Drawing.Size(216, 16)
        Me.lblFile.Visible = False
        Me.ClientSize = New System.Drawing.Size(240, 271)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblFile)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCDUP)
        Me.Controls.Add(Me.btnRoot)
        Me.Controls.Add(Me.lvFile)
        Me.Controls.Add(Me.lvDirectory)
        Me.Text = "Open File"

    End Sub

#End Region

End Class
