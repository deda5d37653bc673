<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TorrensMemorialsControl
    Inherits ATorrensMemorialsControl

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
        Me.lvwMemorials = New System.Windows.Forms.ListView()
        Me.colDocument = New System.Windows.Forms.ColumnHeader()
        Me.colInstrument = New System.Windows.Forms.ColumnHeader()
        Me.colDocumentDate = New System.Windows.Forms.ColumnHeader()
        Me.colRecordDate = New System.Windows.Forms.ColumnHeader()
        Me.colConsideration = New System.Windows.Forms.ColumnHeader()
        Me.colNotes = New System.Windows.Forms.ColumnHeader()
        Me.colSignature = New System.Windows.Forms.ColumnHeader()
        Me.colRunningFavor = New System.Windows.Forms.ColumnHeader()
        Me.colSortOrder = New System.Windows.Forms.ColumnHeader()
        Me.txtNavigation = New DevExpress.XtraEditors.ButtonEdit()
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMoveUp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMoveDown = New DevExpress.XtraEditors.SimpleButton()
        Me.bsMemorials = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.bsMemorials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvwMemorials
        '
        Me.lvwMemorials.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwMemorials.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDocument, Me.colInstrument, Me.colDocumentDate, Me.colRecordDate, Me.colConsideration, Me.colNotes, Me.colSignature, Me.colRunningFavor, Me.colSortOrder})
        Me.lvwMemorials.FullRowSelect = True
        Me.lvwMemorials.HideSelection = False
        Me.lvwMemorials.Location = New System.Drawing.Point(3, 3)
        Me.lvwMemorials.MultiSelect = False
        Me.lvwMemorials.Name = "lvwMemorials"
        Me.lvwMemorials.Size = New System.Drawing.Size(594, 200)
        Me.lvwMemorials.TabIndex = 0
        Me.lvwMemorials.View = System.Windows.Forms.View.Details
        '
        'colDocument
        '
        Me.colDocument.Text = "Document"
        Me.colDocument.Width = 90
        '
        'colInstrument
        '
        Me.colInstrument.Text = "Instrument"
        Me.colInstrument.Width = 90
        '
        'colDocumentDate
        '
        Me.colDocumentDate.Text = "Document Date"
        Me.colDocumentDate.Width = 80
        '
        'colRecordDate
        '
        Me.colRecordDate.Text = "Record Date"
        Me.colRecordDate.Width = 80
        '
        'colConsideration
        '
        Me.colConsideration.Text = "Consideration"
        Me.colConsideration.Width = 80
        '
        'colNotes
        '
        Me.colNotes.Text = "Related"
        Me.colNotes.Width = 80
        '
        'colSignature
        '
        Me.colSignature.Text = "Signature"
        '
        'colRunningFavor
        '
        Me.colRunningFavor.Text = "Running Favor"
        Me.colRunningFavor.Width = 80
        '
        'colSortOrder
        '
        Me.colSortOrder.Text = "Order"
        Me.colSortOrder.Width = 40
        '
        'txtNavigation
        '
        Me.txtNavigation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNavigation.Location = New System.Drawing.Point(3, 209)
        Me.txtNavigation.Name = "txtNavigation"
        Me.txtNavigation.Properties.Buttons.Add(New DevExpress.XtraEditors.Controls.EditorButton("<") With {.Tag = "Prev"})
        Me.txtNavigation.Properties.Buttons.Add(New DevExpress.XtraEditors.Controls.EditorButton(">") With {.Tag = "Next"})
        Me.txtNavigation.Size = New System.Drawing.Size(150, 23)
        Me.txtNavigation.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(222, 209)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(70, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.Location = New System.Drawing.Point(298, 209)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(70, 23)
        Me.btnEdit.TabIndex = 3
        Me.btnEdit.Text = "Edit"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(374, 209)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(70, 23)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Delete"
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveUp.Location = New System.Drawing.Point(450, 209)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(70, 23)
        Me.btnMoveUp.TabIndex = 5
        Me.btnMoveUp.Text = "Up"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveDown.Location = New System.Drawing.Point(526, 209)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(70, 23)
        Me.btnMoveDown.TabIndex = 6
        Me.btnMoveDown.Text = "Down"
        '
        'TorrensMemorialsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lvwMemorials)
        Me.Controls.Add(Me.txtNavigation)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Name = "TorrensMemorialsControl"
        Me.Size = New System.Drawing.Size(600, 235)
        CType(Me.bsMemorials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwMemorials As System.Windows.Forms.ListView
    Friend WithEvents colDocument As System.Windows.Forms.ColumnHeader
    Friend WithEvents colInstrument As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDocumentDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRecordDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colConsideration As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNotes As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSignature As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRunningFavor As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSortOrder As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtNavigation As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMoveUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMoveDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bsMemorials As System.Windows.Forms.BindingSource

End Class
