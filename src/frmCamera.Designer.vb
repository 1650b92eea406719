<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCamera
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCamera))
        Me.Label2 = New System.Windows.Forms.Label
        Me.grdCameraType = New System.Windows.Forms.DataGridView
        Me.tlbTools = New System.Windows.Forms.ToolStrip
        Me.tlbbuSort = New System.Windows.Forms.ToolStripSplitButton
        Me.DefaultSortOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByEFLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByFNosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByImageSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuViewPDF = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton
        Me.pnlStatus = New System.Windows.Forms.Panel
        Me.lblPDFPreview = New System.Windows.Forms.Label
        Me.chkEnablePDFPreview = New System.Windows.Forms.CheckBox
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        CType(Me.grdCameraType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlbTools.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(352, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(433, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Click a button in the 'Select' column to choose a camera OR click a column header" & _
            " to sort."
        '
        'grdCameraType
        '
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdCameraType.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdCameraType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCameraType.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdCameraType.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCameraType.Location = New System.Drawing.Point(14, 91)
        Me.grdCameraType.Name = "grdCameraType"
        Me.grdCameraType.Size = New System.Drawing.Size(795, 297)
        Me.grdCameraType.TabIndex = 5
        '
        'tlbTools
        '
        Me.tlbTools.AutoSize = False
        Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbbuSort, Me.ToolStripSeparator1, Me.tlbbuViewPDF, Me.ToolStripSeparator2, Me.ToolStripSeparator3, Me.tlbbuClose})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tlbTools.Size = New System.Drawing.Size(822, 50)
        Me.tlbTools.TabIndex = 8
        Me.tlbTools.Text = "ToolStrip1"
        '
        'tlbbuSort
        '
        Me.tlbbuSort.AutoSize = False
        Me.tlbbuSort.AutoToolTip = False
        Me.tlbbuSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DefaultSortOrderToolStripMenuItem, Me.SortByNameToolStripMenuItem, Me.SortByEFLToolStripMenuItem, Me.SortByFNosToolStripMenuItem, Me.SortByImageSizeToolStripMenuItem})
        Me.tlbbuSort.Image = CType(resources.GetObject("tlbbuSort.Image"), System.Drawing.Image)
        Me.tlbbuSort.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuSort.Name = "tlbbuSort"
        Me.tlbbuSort.Size = New System.Drawing.Size(50, 47)
        Me.tlbbuSort.Text = "&Sort"
        Me.tlbbuSort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuSort.Visible = False
        '
        'DefaultSortOrderToolStripMenuItem
        '
        Me.DefaultSortOrderToolStripMenuItem.Name = "DefaultSortOrderToolStripMenuItem"
        Me.DefaultSortOrderToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DefaultSortOrderToolStripMenuItem.Text = "Default sort Order"
        '
        'SortByNameToolStripMenuItem
        '
        Me.SortByNameToolStripMenuItem.Name = "SortByNameToolStripMenuItem"
        Me.SortByNameToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByNameToolStripMenuItem.Text = "Sort by Name"
        '
        'SortByEFLToolStripMenuItem
        '
        Me.SortByEFLToolStripMenuItem.Name = "SortByEFLToolStripMenuItem"
        Me.SortByEFLToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByEFLToolStripMenuItem.Text = "Sort by EFL"
        '
        'SortByFNosToolStripMenuItem
        '
        Me.SortByFNosToolStripMenuItem.Name = "SortByFNosToolStripMenuItem"
        Me.SortByFNosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByFNosToolStripMenuItem.Text = "Sort by FNos"
        '
        'SortByImageSizeToolStripMenuItem
        '
        Me.SortByImageSizeToolStripMenuItem.Name = "SortByImageSizeToolStripMenuItem"
        Me.SortByImageSizeToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SortByImageSizeToolStripMenuItem.Text = "Sort by Image Size"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 50)
        Me.ToolStripSeparator1.Visible = False
        '
        'tlbbuViewPDF
        '
        Me.tlbbuViewPDF.AutoSize = False
        Me.tlbbuViewPDF.AutoToolTip = False
        Me.tlbbuViewPDF.Image = CType(resources.GetObject("tlbbuViewPDF.Image"), System.Drawing.Image)
        Me.tlbbuViewPDF.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuViewPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuViewPDF.Name = "tlbbuViewPDF"
        Me.tlbbuViewPDF.Size = New System.Drawing.Size(55, 47)
        Me.tlbbuViewPDF.Text = "&Load PDF"
        Me.tlbbuViewPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tlbbuViewPDF.ToolTipText = "Load the pdf for the current lens"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 50)
        Me.ToolStripSeparator2.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 50)
        '
        'tlbbuClose
        '
        Me.tlbbuClose.AutoSize = False
        Me.tlbbuClose.AutoToolTip = False
        Me.tlbbuClose.Image = CType(resources.GetObject("tlbbuClose.Image"), System.Drawing.Image)
        Me.tlbbuClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbuClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbuClose.Name = "tlbbuClose"
        Me.tlbbuClose.Size = New System.Drawing.Size(50, 47)
        Me.tlbbuClose.Text = "&Close"
        Me.tlbbuClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.lblPDFPreview)
        Me.pnlStatus.Controls.Add(Me.chkEnablePDFPreview)
        Me.pnlStatus.Controls.Add(Me.Label2)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStatus.Location = New System.Drawing.Point(0, 50)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(822, 31)
        Me.pnlStatus.TabIndex = 11
        '
        'lblPDFPreview
        '
        Me.lblPDFPreview.AutoSize = True
        Me.lblPDFPreview.Location = New System.Drawing.Point(152, 10)
        Me.lblPDFPreview.Name = "lblPDFPreview"
        Me.lblPDFPreview.Size = New System.Drawing.Size(155, 13)
        Me.lblPDFPreview.TabIndex = 1
        Me.lblPDFPreview.Text = "Click in any row to see the PDF"
        Me.lblPDFPreview.Visible = False
        '
        'chkEnablePDFPreview
        '
        Me.chkEnablePDFPreview.AutoSize = True
        Me.chkEnablePDFPreview.Location = New System.Drawing.Point(12, 8)
        Me.chkEnablePDFPreview.Name = "chkEnablePDFPreview"
        Me.chkEnablePDFPreview.Size = New System.Drawing.Size(123, 17)
        Me.chkEnablePDFPreview.TabIndex = 0
        Me.chkEnablePDFPreview.Text = "Enable PDF preview"
        Me.chkEnablePDFPreview.UseVisualStyleBackColor = True
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "valtelix.chm"
        '
        'frmCamera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(822, 396)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.tlbTools)
        Me.Controls.Add(Me.grdCameraType)
        Me.hlpProv.SetHelpKeyword(Me, "Cameralistform.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(830, 300)
        Me.Name = "frmCamera"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "Camera"
        Me.Text = "ValteLix: Camera Selector"
        CType(Me.grdCameraType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdCameraType As System.Windows.Forms.DataGridView

    Friend WithEvents tlbTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbbuSort As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents DefaultSortOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortByNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortByEFLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortByFNosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SortByImageSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuViewPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblPDFPreview As System.Windows.Forms.Label
    Friend WithEvents chkEnablePDFPreview As System.Windows.Forms.CheckBox
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
