<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasicSetupLenses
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grdLensData = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tblPnlLayButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.lblNotes = New System.Windows.Forms.Label()
        CType(Me.grdLensData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tblPnlLayButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdLensData
        '
        Me.grdLensData.AllowUserToAddRows = False
        Me.grdLensData.AllowUserToDeleteRows = False
        Me.grdLensData.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.grdLensData.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdLensData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdLensData.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grdLensData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdLensData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdLensData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdLensData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.grdLensData.Location = New System.Drawing.Point(0, 0)
        Me.grdLensData.MultiSelect = False
        Me.grdLensData.Name = "grdLensData"
        Me.grdLensData.Size = New System.Drawing.Size(421, 301)
        Me.grdLensData.TabIndex = 7
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        '
        'tblPnlLayButtons
        '
        Me.tblPnlLayButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tblPnlLayButtons.BackColor = System.Drawing.Color.Transparent
        Me.tblPnlLayButtons.ColumnCount = 1
        Me.tblPnlLayButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPnlLayButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPnlLayButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tblPnlLayButtons.Location = New System.Drawing.Point(321, 306)
        Me.tblPnlLayButtons.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.tblPnlLayButtons.Name = "tblPnlLayButtons"
        Me.tblPnlLayButtons.RowCount = 1
        Me.tblPnlLayButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblPnlLayButtons.Size = New System.Drawing.Size(98, 37)
        Me.tblPnlLayButtons.TabIndex = 8
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.comCancel.Location = New System.Drawing.Point(12, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(73, 27)
        Me.comCancel.TabIndex = 1
        Me.comCancel.Text = "&Cancel"
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotes.Location = New System.Drawing.Point(12, 318)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(303, 13)
        Me.lblNotes.TabIndex = 9
        Me.lblNotes.Text = "Notes: click on one or more lenses to see their acceptable size and magnification" & _
            " ranges"
        Me.lblNotes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmBasicSetupLenses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 343)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.tblPnlLayButtons)
        Me.Controls.Add(Me.grdLensData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBasicSetupLenses"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmBasicSetupLenses"
        CType(Me.grdLensData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tblPnlLayButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdLensData As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tblPnlLayButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents lblNotes As System.Windows.Forms.Label
End Class
