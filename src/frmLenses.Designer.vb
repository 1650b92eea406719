<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLenses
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tlbTools = New System.Windows.Forms.ToolStrip
        Me.tlbCmbLensTypes = New System.Windows.Forms.ToolStripComboBox
        Me.tlbbuViewPDF = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tlbbuClose = New System.Windows.Forms.ToolStripButton
        Me.grdLensesNET = New System.Windows.Forms.DataGridView
        Me.pnlStatus = New System.Windows.Forms.Panel
        Me.lblPDFPreview = New System.Windows.Forms.Label
        Me.chkEnablePDFPreview = New System.Windows.Forms.CheckBox
        Me.tlbTools.SuspendLayout()
        CType(Me.grdLensesNET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlbTools
        '
        Me.tlbTools.AutoSize = False
        Me.tlbTools.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        Me.tlbTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbCmbLensTypes, Me.tlbbuViewPDF, Me.ToolStripSeparator1, Me.tlbbuClose})
        Me.tlbTools.Location = New System.Drawing.Point(0, 0)
        Me.tlbTools.Name = "tlbTools"
        Me.tlbTools.Size = New System.Drawing.Size(692, 30)
        Me.tlbTools.TabIndex = 8
        Me.tlbTools.Text = "ToolStrip1"
        '
        'tlbCmbLensTypes
        '
        Me.tlbCmbLensTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tlbCmbLensTypes.Items.AddRange(New Object() {"All lenses", "Standard lenses", "mag.X lenses", "Mivanex lenses"})
        Me.tlbCmbLensTypes.Name = "tlbCmbLensTypes"
        Me.tlbCmbLensTypes.Size = New System.Drawing.Size(121, 30)
        Me.tlbCmbLensTypes.ToolTipText = "Lens families to list"
        '
        'tlbbuViewPDF
        '
        Me.tlbbuViewPDF.AutoToolTip = False
        Me.tlbbuViewPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuViewPDF.Name = "tlbbuViewPDF"
        Me.tlbbuViewPDF.Size = New System.Drawing.Size(60, 27)
        Me.tlbbuViewPDF.Text = "&Load PDF"
        Me.tlbbuViewPDF.ToolTipText = "Load the pdf for the current lens [if any]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
        '
        'tlbbuClose
        '
        Me.tlbbuClose.AutoToolTip = False
        Me.tlbbuClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tlbbuClose.Name = "tlbbuClose"
        Me.tlbbuClose.Size = New System.Drawing.Size(40, 27)
        Me.tlbbuClose.Text = "&Close"
        '
        'grdLensesNET
        '
        Me.grdLensesNET.AllowUserToAddRows = False
        Me.grdLensesNET.AllowUserToDeleteRows = False
        Me.grdLensesNET.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdLensesNET.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdLensesNET.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdLensesNET.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdLensesNET.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdLensesNET.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdLensesNET.Location = New System.Drawing.Point(7, 68)
        Me.grdLensesNET.Name = "grdLensesNET"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdLensesNET.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdLensesNET.Size = New System.Drawing.Size(678, 291)
        Me.grdLensesNET.TabIndex = 9
        '
        'pnlStatus
        '
        Me.pnlStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStatus.Controls.Add(Me.lblPDFPreview)
        Me.pnlStatus.Controls.Add(Me.chkEnablePDFPreview)
        Me.pnlStatus.Location = New System.Drawing.Point(0, 30)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(692, 31)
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
        'frmLenses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 366)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.grdLensesNET)
        Me.Controls.Add(Me.tlbTools)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "frmLenses"
        Me.ShowInTaskbar = False
        Me.Text = "ValteLix: Lenses"
        Me.tlbTools.ResumeLayout(False)
        Me.tlbTools.PerformLayout()
        CType(Me.grdLensesNET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlbTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbCmbLensTypes As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tlbbuViewPDF As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbbuClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdLensesNET As System.Windows.Forms.DataGridView
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents lblPDFPreview As System.Windows.Forms.Label
    Friend WithEvents chkEnablePDFPreview As System.Windows.Forms.CheckBox
End Class
