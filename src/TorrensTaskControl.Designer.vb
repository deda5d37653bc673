<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorrensTaskControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TorrensTaskControl))
        Me.HeaderControl1 = New TD.Eyefinder.HeaderControl()
        Me.lnkPrintBlank = New System.Windows.Forms.LinkLabel()
        Me.lnkAdd = New System.Windows.Forms.LinkLabel()
        Me.TorrensGridSelectorTreeView = New System.Windows.Forms.TreeView()
        Me.imlSmall = New System.Windows.Forms.ImageList()
        Me.SearchTorrensLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'HeaderControl1
        '
        Me.HeaderControl1.BackColor = System.Drawing.Color.White
        Me.HeaderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.HeaderControl1.HeaderStyle = TD.Eyefinder.HeaderStyle.Silver
        Me.HeaderControl1.Location = New System.Drawing.Point(0, 64)
        Me.HeaderControl1.Name = "HeaderControl1"
        Me.HeaderControl1.Size = New System.Drawing.Size(187, 23)
        Me.HeaderControl1.TabIndex = 0
        Me.HeaderControl1.Text = "Current View"
        '
        'lnkPrintBlank
        '
        Me.lnkPrintBlank.AutoSize = True
        Me.lnkPrintBlank.Location = New System.Drawing.Point(8, 41)
        Me.lnkPrintBlank.Name = "lnkPrintBlank"
        Me.lnkPrintBlank.Size = New System.Drawing.Size(122, 13)
        Me.lnkPrintBlank.TabIndex = 56
        Me.lnkPrintBlank.TabStop = True
        Me.lnkPrintBlank.Text = "Print Blank Application..."
        Me.lnkPrintBlank.Visible = False
        '
        'lnkAdd
        '
        Me.lnkAdd.AutoSize = True
        Me.lnkAdd.Location = New System.Drawing.Point(8, 9)
        Me.lnkAdd.Name = "lnkAdd"
        Me.lnkAdd.Size = New System.Drawing.Size(94, 13)
        Me.lnkAdd.TabIndex = 54
        Me.lnkAdd.TabStop = True
        Me.lnkAdd.Text = "Add a Certificate..."
        '
        'TorrensGridSelectorTreeView
        '
        Me.TorrensGridSelectorTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TorrensGridSelectorTreeView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TorrensGridSelectorTreeView.FullRowSelect = True
        Me.TorrensGridSelectorTreeView.HideSelection = False
        Me.TorrensGridSelectorTreeView.ImageKey = "ShowGridlinesHS.png"
        Me.TorrensGridSelectorTreeView.ImageList = Me.imlSmall
        Me.TorrensGridSelectorTreeView.Location = New System.Drawing.Point(0, 83)
        Me.TorrensGridSelectorTreeView.Name = "TorrensGridSelectorTreeView"
        Me.TorrensGridSelectorTreeView.Scrollable = False
        Me.TorrensGridSelectorTreeView.SelectedImageKey = "ShowGridlinesHS.png"
        Me.TorrensGridSelectorTreeView.ShowRootLines = False
        Me.TorrensGridSelectorTreeView.Size = New System.Drawing.Size(181, 250)
        Me.TorrensGridSelectorTreeView.TabIndex = 57
        '
        'imlSmall
        '
        Me.imlSmall.ImageStream = CType(resources.GetObject("imlSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlSmall.Tag = ""
        Me.imlSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.imlSmall.Images.SetKeyName(0, "")
        Me.imlSmall.Images.SetKeyName(1, "")
        Me.imlSmall.Images.SetKeyName(2, "down1")
        Me.imlSmall.Images.SetKeyName(3, "up1")
        Me.imlSmall.Images.SetKeyName(4, "up")
        Me.imlSmall.Images.SetKeyName(5, "down")
        Me.imlSmall.Images.SetKeyName(6, "workflow")
        Me.imlSmall.Images.SetKeyName(7, "database table16x16 8-bit.png")
        Me.imlSmall.Images.SetKeyName(8, "ShowGridlinesHS.png")
        '
        'SearchTorrensLinkLabel
        '
        Me.SearchTorrensLinkLabel.AutoSize = True
        Me.SearchTorrensLinkLabel.Location = New System.Drawing.Point(8, 25)
        Me.SearchTorrensLinkLabel.Name = "SearchTorrensLinkLabel"
        Me.SearchTorrensLinkLabel.Size = New System.Drawing.Size(80, 13)
        Me.SearchTorrensLinkLabel.TabIndex = 58
        Me.SearchTorrensLinkLabel.TabStop = True
        Me.SearchTorrensLinkLabel.Text = "Search Torrens"
        '
        'TorrensTaskControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.SearchTorrensLinkLabel)
        Me.Controls.Add(Me.TorrensGridSelectorTreeView)
        Me.Controls.Add(Me.lnkPrintBlank)
        Me.Controls.Add(Me.lnkAdd)
        Me.Controls.Add(Me.HeaderControl1)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "TorrensTaskControl"
        Me.Size = New System.Drawing.Size(181, 333)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderControl1 As TD.Eyefinder.HeaderControl
    Friend WithEvents lnkPrintBlank As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAdd As System.Windows.Forms.LinkLabel
    Friend WithEvents TorrensGridSelectorTreeView As System.Windows.Forms.TreeView
    Friend WithEvents imlSmall As System.Windows.Forms.ImageList
    Friend WithEvents SearchTorrensLinkLabel As System.Windows.Forms.LinkLabel

End Class
