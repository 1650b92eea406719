<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParts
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParts))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tlbTools = New System.Windows.Forms.ToolStrip
        Me.tlbbuSort = New System.Windows.Forms.ToolStripSplitButton
        Me.DefaultSortOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByEFLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByFNosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SortByImageSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbCmbPartTypes = New System.Windows.Forms.ToolStripComboBox
        Me.tlbbuViewPDF = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbu3DDownloadStep = New System.Windows.Forms.ToolStripButton
        Me.tlbbu3DDownloadPara = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton
        Me.tlbLstTypes = New System.Windows.Forms.ToolStripDropDownButton
        Me.AllAccessoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StandardPartsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MagxPartsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MivanexPartsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.grdPartsNET = New System.Windows.Forms.DataGridView
        Me.pnlStatus = New System.Windows.Forms.Panel
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.lblPDFPreview = New System.Windows.Forms.Label
        Me.chkEnablePDFPreview = New System.Windows.Forms.CheckBox
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlbTools.SuspendLayout()
        CType(Me.grdPartsNET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlbTools
        '
        Me.tlbTools.AutoSize = False
        Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbbuSort, Me.ToolStripSeparator1, Me.tlbCmbPartTypes, Me.tlbbuViewPDF, Me.ToolStripSeparator2, Me.tlbbu3DDownloadStep, Me.tlbbu3DDownloadPara, Me.ToolStripSeparator3, Me.tlbbuClose, Me.tlbLstTypes})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Size = New System.Drawing.Size(692, 50)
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
        'tlbCmbPartTypes
        '
        Me.tlbCmbPartTypes.Items.AddRange(New Object() {"All accessories", "Standard parts", "mag.X parts", "Mivanex parts"})
        Me.tlbCmbPartTypes.Name = "tlbCmbPartTypes"
        Me.tlbCmbPartTypes.Size = New System.Drawing.Size(121, 50)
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
        Me.tlbbuViewPDF.ToolTipText = "Load the pdf for the current part [if any]"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 50)
        Me.ToolStripSeparator2.Visible = False
        '
        'tlbbu3DDownloadStep
        '
        Me.tlbbu3DDownloadStep.AutoSize = False
        Me.tlbbu3DDownloadStep.AutoToolTip = False
        Me.tlbbu3DDownloadStep.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbu3DDownloadStep.Image = CType(resources.GetObject("tlbbu3DDownloadStep.Image"), System.Drawing.Image)
        Me.tlbbu3DDownloadStep.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbu3DDownloadStep.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbu3DDownloadStep.Name = "tlbbu3DDownloadStep"
        Me.tlbbu3DDownloadStep.Size = New System.Drawing.Size(55, 47)
        Me.tlbbu3DDownloadStep.Text = "All STEPS"
        Me.tlbbu3DDownloadStep.ToolTipText = "Download all available 3D [STEP] files listed"
        '
        'tlbbu3DDownloadPara
        '
        Me.tlbbu3DDownloadPara.AutoSize = False
        Me.tlbbu3DDownloadPara.AutoToolTip = False
        Me.tlbbu3DDownloadPara.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbu3DDownloadPara.Image = CType(resources.GetObject("tlbbu3DDownloadPara.Image"), System.Drawing.Image)
        Me.tlbbu3DDownloadPara.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbbu3DDownloadPara.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbbu3DDownloadPara.Name = "tlbbu3DDownloadPara"
        Me.tlbbu3DDownloadPara.Size = New System.Drawing.Size(55, 47)
        Me.tlbbu3DDownloadPara.Text = "All Parasolids"
        Me.tlbbu3DDownloadPara.ToolTipText = "Download all available 3D [Parasolid] files listed"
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
        'tlbLstTypes
        '
        Me.tlbLstTypes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbLstTypes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllAccessoriesToolStripMenuItem, Me.StandardPartsToolStripMenuItem, Me.MagxPartsToolStripMenuItem, Me.MivanexPartsToolStripMenuItem})
        Me.tlbLstTypes.Image = CType(resources.GetObject("tlbLstTypes.Image"), System.Drawing.Image)
        Me.tlbLstTypes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbLstTypes.Name = "tlbLstTypes"
        Me.tlbLstTypes.Size = New System.Drawing.Size(90, 47)
        Me.tlbLstTypes.Text = "Types to show"
        Me.tlbLstTypes.ToolTipText = "Types of items to show"
        Me.tlbLstTypes.Visible = False
        '
        'AllAccessoriesToolStripMenuItem
        '
        Me.AllAccessoriesToolStripMenuItem.Name = "AllAccessoriesToolStripMenuItem"
        Me.AllAccessoriesToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.AllAccessoriesToolStripMenuItem.Text = "All accessories"
        '
        'StandardPartsToolStripMenuItem
        '
        Me.StandardPartsToolStripMenuItem.Name = "StandardPartsToolStripMenuItem"
        Me.StandardPartsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.StandardPartsToolStripMenuItem.Text = "Standard parts"
        '
        'MagxPartsToolStripMenuItem
        '
        Me.MagxPartsToolStripMenuItem.Name = "MagxPartsToolStripMenuItem"
        Me.MagxPartsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.MagxPartsToolStripMenuItem.Text = "mag.X parts"
        '
        'MivanexPartsToolStripMenuItem
        '
        Me.MivanexPartsToolStripMenuItem.Name = "MivanexPartsToolStripMenuItem"
        Me.MivanexPartsToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.MivanexPartsToolStripMenuItem.Text = "Mivanex parts"
        '
        'grdPartsNET
        '
        Me.grdPartsNET.AllowUserToAddRows = False
        Me.grdPartsNET.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdPartsNET.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdPartsNET.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPartsNET.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdPartsNET.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdPartsNET.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdPartsNET.Location = New System.Drawing.Point(0, 90)
        Me.grdPartsNET.Name = "grdPartsNET"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdPartsNET.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdPartsNET.Size = New System.Drawing.Size(240, 150)
        Me.grdPartsNET.TabIndex = 9
        '
        'pnlStatus
        '
        Me.pnlStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStatus.Controls.Add(Me.ListBox1)
        Me.pnlStatus.Controls.Add(Me.lblPDFPreview)
        Me.pnlStatus.Controls.Add(Me.chkEnablePDFPreview)
        Me.pnlStatus.Location = New System.Drawing.Point(0, 50)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(692, 31)
        Me.pnlStatus.TabIndex = 11
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {"All accessories", "standard lens accessories", "mag.x accessories"})
        Me.ListBox1.Location = New System.Drawing.Point(318, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(159, 30)
        Me.ListBox1.TabIndex = 2
        Me.ListBox1.Visible = False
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
        Me.hlpProv.HelpNamespace = "valteLix.chm"
        '
        'frmParts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 366)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.grdPartsNET)
        Me.Controls.Add(Me.tlbTools)
        Me.hlpProv.SetHelpKeyword(Me, "Partslistform.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "frmParts"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = "ValteLix: All Parts"
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        CType(Me.grdPartsNET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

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
    Friend WithEvents grdPartsNET As System.Windows.Forms.DataGridView
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblPDFPreview As System.Windows.Forms.Label
    Friend WithEvents chkEnablePDFPreview As System.Windows.Forms.CheckBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents tlbLstTypes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AllAccessoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StandardPartsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagxPartsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents MivanexPartsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbCmbPartTypes As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tlbbu3DDownloadStep As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbbu3DDownloadPara As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
