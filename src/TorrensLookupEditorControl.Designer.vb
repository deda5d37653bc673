<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorrensLookupEditorControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TorrensLookupEditorControl))
        Me.imlMain = New System.Windows.Forms.ImageList(Me.components)
        Me.lvwLookupValues = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnDisable = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.ValidatorBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ValidatorBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlMain
        '
        Me.imlMain.ImageStream = CType(resources.GetObject("imlMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMain.TransparentColor = System.Drawing.Color.White
        Me.imlMain.Images.SetKeyName(0, "End16.png")
        Me.imlMain.Images.SetKeyName(1, "End16_Disabled.png")
        Me.imlMain.Images.SetKeyName(2, "vCard16.png")
        Me.imlMain.Images.SetKeyName(3, "Proof16_Disabled.png")
        Me.imlMain.Images.SetKeyName(4, "users16.png")
        Me.imlMain.Images.SetKeyName(5, "Race16_Disabled.png")
        Me.imlMain.Images.SetKeyName(6, "info_16.png")
        Me.imlMain.Images.SetKeyName(7, "info_16_Disabled.png")
        '
        'lvwLookupValues
        '
        Me.lvwLookupValues.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.lvwLookupValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvwLookupValues.AutoArrange = False
        Me.lvwLookupValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvwLookupValues.FullRowSelect = True
        Me.lvwLookupValues.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwLookupValues.HideSelection = False
        Me.lvwLookupValues.Location = New System.Drawing.Point(12, 66)
        Me.lvwLookupValues.MultiSelect = False
        Me.lvwLookupValues.Name = "lvwLookupValues"
        Me.lvwLookupValues.Size = New System.Drawing.Size(291, 328)
        Me.lvwLookupValues.SmallImageList = Me.imlMain
        Me.lvwLookupValues.TabIndex = 15
        Me.lvwLookupValues.UseCompatibleStateImageBehavior = False
        Me.lvwLookupValues.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 260
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(20, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(87, 23)
        Me.btnAdd.TabIndex = 6
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnAdd)
        Me.Panel2.Controls.Add(Me.btnDisable)
        Me.Panel2.Controls.Add(Me.btnEdit)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 400)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(319, 33)
        Me.Panel2.TabIndex = 16
        '
        'btnDisable
        '
        Me.btnDisable.Enabled = False
        Me.btnDisable.Location = New System.Drawing.Point(206, 3)
        Me.btnDisable.Name = "btnDisable"
        Me.btnDisable.Size = New System.Drawing.Size(87, 23)
        Me.btnDisable.TabIndex = 8
        Me.btnDisable.Text = "Disable..."
        Me.btnDisable.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Location = New System.Drawing.Point(113, 3)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(87, 23)
        Me.btnEdit.TabIndex = 7
        Me.btnEdit.Text = "Edit..."
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(319, 60)
        Me.Panel1.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(68, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Manage lookup values for Torrens certificates."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(56, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Torrens Lookup Values"
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox.Image = My.Resources.Resources.Gavel
        Me.PictureBox.InitialImage = My.Resources.Resources.Gavel
        Me.PictureBox.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(38, 37)
        Me.PictureBox.TabIndex = 16
        Me.PictureBox.TabStop = False
        '
        'ValidatorBindingSource
        '
        Me.ValidatorBindingSource.DataSource = GetType(AutoTorrensModule.Domain.IValidator)
        '
        'TorrensLookupEditorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lvwLookupValues)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "TorrensLookupEditorControl"
        Me.Size = New System.Drawing.Size(319, 433)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ValidatorBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imlMain As System.Windows.Forms.ImageList
    Friend WithEvents lvwLookupValues As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnDisable As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents ValidatorBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
