<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMagXConfiguration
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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpGr1BaseUnit = New System.Windows.Forms.GroupBox
        Me.lstGr1BaseUnits = New System.Windows.Forms.ListBox
        Me.grpGr2LightChain = New System.Windows.Forms.GroupBox
        Me.lblGr2LightSource = New System.Windows.Forms.Label
        Me.lstGr2LightSourceOptions = New System.Windows.Forms.ListBox
        Me.chkGr2_0LightSource = New System.Windows.Forms.CheckBox
        Me.chkGr2_1FiberGuide = New System.Windows.Forms.CheckBox
        Me.chkGr2_2FiberAdapter = New System.Windows.Forms.CheckBox
        Me.lstGr2FiberAdapters = New System.Windows.Forms.ListBox
        Me.chkGr2_3IllumTube = New System.Windows.Forms.CheckBox
        Me.grpGr3FilterPair = New System.Windows.Forms.GroupBox
        Me.lstGr3FilterPairs = New System.Windows.Forms.ListBox
        Me.grpGr4Misc = New System.Windows.Forms.GroupBox
        Me.chkGr4_0Piezo = New System.Windows.Forms.CheckBox
        Me.chkGr4_1Darkfield = New System.Windows.Forms.CheckBox
        Me.chkGr4_2DIC = New System.Windows.Forms.CheckBox
        Me.chkGr4_3X95Carrier = New System.Windows.Forms.CheckBox
        Me.chkGr4_4X95MountDA = New System.Windows.Forms.CheckBox
        Me.grpGr5CameraAdapter = New System.Windows.Forms.GroupBox
        Me.lstGr5CAOptions = New System.Windows.Forms.ListBox
        Me.picDrawing = New System.Windows.Forms.PictureBox
        Me.grdPartsList = New System.Windows.Forms.DataGridView
        Me.grdCostCol0 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdCostCol4 = New System.Windows.Forms.DataGridViewLinkColumn
        Me.lblSolidModel = New System.Windows.Forms.Label
        Me.cmbSolidModel = New System.Windows.Forms.ComboBox
        Me.comPDF = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.grpGr1BaseUnit.SuspendLayout()
        Me.grpGr2LightChain.SuspendLayout()
        Me.grpGr3FilterPair.SuspendLayout()
        Me.grpGr4Misc.SuspendLayout()
        Me.grpGr5CameraAdapter.SuspendLayout()
        CType(Me.picDrawing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdPartsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpGr1BaseUnit
        '
        Me.grpGr1BaseUnit.Controls.Add(Me.lstGr1BaseUnits)
        Me.grpGr1BaseUnit.Location = New System.Drawing.Point(8, 8)
        Me.grpGr1BaseUnit.Name = "grpGr1BaseUnit"
        Me.grpGr1BaseUnit.Size = New System.Drawing.Size(400, 108)
        Me.grpGr1BaseUnit.TabIndex = 0
        Me.grpGr1BaseUnit.TabStop = False
        Me.grpGr1BaseUnit.Text = "Base unit"
        '
        'lstGr1BaseUnits
        '
        Me.lstGr1BaseUnits.FormattingEnabled = True
        Me.lstGr1BaseUnits.Location = New System.Drawing.Point(8, 18)
        Me.lstGr1BaseUnits.Name = "lstGr1BaseUnits"
        Me.lstGr1BaseUnits.Size = New System.Drawing.Size(384, 82)
        Me.lstGr1BaseUnits.TabIndex = 0
        '
        'grpGr2LightChain
        '
        Me.grpGr2LightChain.Controls.Add(Me.lblGr2LightSource)
        Me.grpGr2LightChain.Controls.Add(Me.lstGr2LightSourceOptions)
        Me.grpGr2LightChain.Controls.Add(Me.chkGr2_0LightSource)
        Me.grpGr2LightChain.Controls.Add(Me.chkGr2_1FiberGuide)
        Me.grpGr2LightChain.Controls.Add(Me.chkGr2_2FiberAdapter)
        Me.grpGr2LightChain.Controls.Add(Me.lstGr2FiberAdapters)
        Me.grpGr2LightChain.Controls.Add(Me.chkGr2_3IllumTube)
        Me.grpGr2LightChain.Location = New System.Drawing.Point(8, 122)
        Me.grpGr2LightChain.Name = "grpGr2LightChain"
        Me.grpGr2LightChain.Size = New System.Drawing.Size(400, 168)
        Me.grpGr2LightChain.TabIndex = 1
        Me.grpGr2LightChain.TabStop = False
        Me.grpGr2LightChain.Text = "Light chain"
        '
        'lblGr2LightSource
        '
        Me.lblGr2LightSource.Location = New System.Drawing.Point(8, 16)
        Me.lblGr2LightSource.Name = "lblGr2LightSource"
        Me.lblGr2LightSource.Size = New System.Drawing.Size(384, 16)
        Me.lblGr2LightSource.TabIndex = 0
        Me.lblGr2LightSource.Text = "Light source:"
        '
        'lstGr2LightSourceOptions
        '
        Me.lstGr2LightSourceOptions.FormattingEnabled = True
        Me.lstGr2LightSourceOptions.Location = New System.Drawing.Point(8, 34)
        Me.lstGr2LightSourceOptions.Name = "lstGr2LightSourceOptions"
        Me.lstGr2LightSourceOptions.Size = New System.Drawing.Size(384, 43)
        Me.lstGr2LightSourceOptions.TabIndex = 1
        '
        'chkGr2_0LightSource
        '
        Me.chkGr2_0LightSource.Location = New System.Drawing.Point(8, 80)
        Me.chkGr2_0LightSource.Name = "chkGr2_0LightSource"
        Me.chkGr2_0LightSource.Size = New System.Drawing.Size(180, 20)
        Me.chkGr2_0LightSource.TabIndex = 2
        Me.chkGr2_0LightSource.Text = "Light source"
        Me.chkGr2_0LightSource.Visible = False
        '
        'chkGr2_1FiberGuide
        '
        Me.chkGr2_1FiberGuide.Location = New System.Drawing.Point(200, 80)
        Me.chkGr2_1FiberGuide.Name = "chkGr2_1FiberGuide"
        Me.chkGr2_1FiberGuide.Size = New System.Drawing.Size(180, 20)
        Me.chkGr2_1FiberGuide.TabIndex = 3
        Me.chkGr2_1FiberGuide.Text = "Fiber guide"
        Me.chkGr2_1FiberGuide.Visible = False
        '
        'chkGr2_2FiberAdapter
        '
        Me.chkGr2_2FiberAdapter.Location = New System.Drawing.Point(8, 82)
        Me.chkGr2_2FiberAdapter.Name = "chkGr2_2FiberAdapter"
        Me.chkGr2_2FiberAdapter.Size = New System.Drawing.Size(384, 20)
        Me.chkGr2_2FiberAdapter.TabIndex = 4
        Me.chkGr2_2FiberAdapter.Text = "Fiber Adapter..."
        '
        'lstGr2FiberAdapters
        '
        Me.lstGr2FiberAdapters.FormattingEnabled = True
        Me.lstGr2FiberAdapters.Location = New System.Drawing.Point(24, 104)
        Me.lstGr2FiberAdapters.Name = "lstGr2FiberAdapters"
        Me.lstGr2FiberAdapters.Size = New System.Drawing.Size(368, 30)
        Me.lstGr2FiberAdapters.TabIndex = 5
        '
        'chkGr2_3IllumTube
        '
        Me.chkGr2_3IllumTube.Location = New System.Drawing.Point(8, 140)
        Me.chkGr2_3IllumTube.Name = "chkGr2_3IllumTube"
        Me.chkGr2_3IllumTube.Size = New System.Drawing.Size(384, 20)
        Me.chkGr2_3IllumTube.TabIndex = 6
        Me.chkGr2_3IllumTube.Text = "Illumination tube"
        '
        'grpGr3FilterPair
        '
        Me.grpGr3FilterPair.Controls.Add(Me.lstGr3FilterPairs)
        Me.grpGr3FilterPair.Location = New System.Drawing.Point(8, 296)
        Me.grpGr3FilterPair.Name = "grpGr3FilterPair"
        Me.grpGr3FilterPair.Size = New System.Drawing.Size(400, 70)
        Me.grpGr3FilterPair.TabIndex = 2
        Me.grpGr3FilterPair.TabStop = False
        Me.grpGr3FilterPair.Text = "Filter pair"
        '
        'lstGr3FilterPairs
        '
        Me.lstGr3FilterPairs.FormattingEnabled = True
        Me.lstGr3FilterPairs.Location = New System.Drawing.Point(8, 18)
        Me.lstGr3FilterPairs.Name = "lstGr3FilterPairs"
        Me.lstGr3FilterPairs.Size = New System.Drawing.Size(384, 43)
        Me.lstGr3FilterPairs.TabIndex = 0
        '
        'grpGr4Misc
        '
        Me.grpGr4Misc.Controls.Add(Me.chkGr4_0Piezo)
        Me.grpGr4Misc.Controls.Add(Me.chkGr4_1Darkfield)
        Me.grpGr4Misc.Controls.Add(Me.chkGr4_2DIC)
        Me.grpGr4Misc.Controls.Add(Me.chkGr4_3X95Carrier)
        Me.grpGr4Misc.Controls.Add(Me.chkGr4_4X95MountDA)
        Me.grpGr4Misc.Location = New System.Drawing.Point(8, 372)
        Me.grpGr4Misc.Name = "grpGr4Misc"
        Me.grpGr4Misc.Size = New System.Drawing.Size(400, 134)
        Me.grpGr4Misc.TabIndex = 3
        Me.grpGr4Misc.TabStop = False
        Me.grpGr4Misc.Text = "Miscellaneous"
        '
        'chkGr4_0Piezo
        '
        Me.chkGr4_0Piezo.Location = New System.Drawing.Point(8, 18)
        Me.chkGr4_0Piezo.Name = "chkGr4_0Piezo"
        Me.chkGr4_0Piezo.Size = New System.Drawing.Size(384, 20)
        Me.chkGr4_0Piezo.TabIndex = 0
        Me.chkGr4_0Piezo.Text = "Piezo-Unit"
        '
        'chkGr4_1Darkfield
        '
        Me.chkGr4_1Darkfield.Location = New System.Drawing.Point(8, 40)
        Me.chkGr4_1Darkfield.Name = "chkGr4_1Darkfield"
        Me.chkGr4_1Darkfield.Size = New System.Drawing.Size(384, 20)
        Me.chkGr4_1Darkfield.TabIndex = 1
        Me.chkGr4_1Darkfield.Text = "Darkfield illumination adapter"
        '
        'chkGr4_2DIC
        '
        Me.chkGr4_2DIC.Location = New System.Drawing.Point(8, 62)
        Me.chkGr4_2DIC.Name = "chkGr4_2DIC"
        Me.chkGr4_2DIC.Size = New System.Drawing.Size(384, 20)
        Me.chkGr4_2DIC.TabIndex = 2
        Me.chkGr4_2DIC.Text = "DIC module"
        '
        'chkGr4_3X95Carrier
        '
        Me.chkGr4_3X95Carrier.Location = New System.Drawing.Point(8, 84)
        Me.chkGr4_3X95Carrier.Name = "chkGr4_3X95Carrier"
        Me.chkGr4_3X95Carrier.Size = New System.Drawing.Size(384, 20)
        Me.chkGr4_3X95Carrier.TabIndex = 3
        Me.chkGr4_3X95Carrier.Text = "X95 Carrier"
        '
        'chkGr4_4X95MountDA
        '
        Me.chkGr4_4X95MountDA.Location = New System.Drawing.Point(8, 106)
        Me.chkGr4_4X95MountDA.Name = "chkGr4_4X95MountDA"
        Me.chkGr4_4X95MountDA.Size = New System.Drawing.Size(384, 20)
        Me.chkGr4_4X95MountDA.TabIndex = 4
        Me.chkGr4_4X95MountDA.Text = "Mount for Direct Adapter"
        '
        'grpGr5CameraAdapter
        '
        Me.grpGr5CameraAdapter.Controls.Add(Me.lstGr5CAOptions)
        Me.grpGr5CameraAdapter.Location = New System.Drawing.Point(8, 512)
        Me.grpGr5CameraAdapter.Name = "grpGr5CameraAdapter"
        Me.grpGr5CameraAdapter.Size = New System.Drawing.Size(400, 84)
        Me.grpGr5CameraAdapter.TabIndex = 4
        Me.grpGr5CameraAdapter.TabStop = False
        Me.grpGr5CameraAdapter.Text = "Camera adapter"
        '
        'lstGr5CAOptions
        '
        Me.lstGr5CAOptions.FormattingEnabled = True
        Me.lstGr5CAOptions.Location = New System.Drawing.Point(8, 18)
        Me.lstGr5CAOptions.Name = "lstGr5CAOptions"
        Me.lstGr5CAOptions.Size = New System.Drawing.Size(384, 56)
        Me.lstGr5CAOptions.TabIndex = 0
        '
        'picDrawing
        '
        Me.picDrawing.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picDrawing.BackColor = System.Drawing.Color.White
        Me.picDrawing.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picDrawing.Location = New System.Drawing.Point(416, 8)
        Me.picDrawing.Name = "picDrawing"
        Me.picDrawing.Size = New System.Drawing.Size(576, 372)
        Me.picDrawing.TabIndex = 5
        Me.picDrawing.TabStop = False
        '
        'grdPartsList
        '
        Me.grdPartsList.AllowUserToAddRows = False
        Me.grdPartsList.AllowUserToDeleteRows = False
        Me.grdPartsList.AllowUserToResizeRows = False
        Me.grdPartsList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPartsList.BackgroundColor = System.Drawing.Color.White
        Me.grdPartsList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdPartsList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdCostCol0, Me.grdCostCol1, Me.grdCostCol2, Me.grdCostCol3, Me.grdCostCol4})
        Me.grdPartsList.Location = New System.Drawing.Point(416, 386)
        Me.grdPartsList.Name = "grdPartsList"
        Me.grdPartsList.ReadOnly = True
        Me.grdPartsList.RowHeadersVisible = False
        Me.grdPartsList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPartsList.Size = New System.Drawing.Size(576, 256)
        Me.grdPartsList.TabIndex = 6
        '
        'grdCostCol0
        '
        Me.grdCostCol0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.grdCostCol0.HeaderText = "Component"
        Me.grdCostCol0.Name = "grdCostCol0"
        Me.grdCostCol0.ReadOnly = True
        Me.grdCostCol0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grdCostCol1
        '
        Me.grdCostCol1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.grdCostCol1.HeaderText = "Part number"
        Me.grdCostCol1.Name = "grdCostCol1"
        Me.grdCostCol1.ReadOnly = True
        Me.grdCostCol1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grdCostCol2
        '
        Me.grdCostCol2.HeaderText = "#"
        Me.grdCostCol2.Name = "grdCostCol2"
        Me.grdCostCol2.ReadOnly = True
        Me.grdCostCol2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grdCostCol3
        '
        Me.grdCostCol3.HeaderText = "Cost"
        Me.grdCostCol3.Name = "grdCostCol3"
        Me.grdCostCol3.ReadOnly = True
        Me.grdCostCol3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'grdCostCol4
        '
        Me.grdCostCol4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.grdCostCol4.HeaderText = "3DModels"
        Me.grdCostCol4.Name = "grdCostCol4"
        Me.grdCostCol4.ReadOnly = True
        Me.grdCostCol4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblSolidModel
        '
        Me.lblSolidModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSolidModel.Location = New System.Drawing.Point(416, 655)
        Me.lblSolidModel.Name = "lblSolidModel"
        Me.lblSolidModel.Size = New System.Drawing.Size(90, 18)
        Me.lblSolidModel.TabIndex = 7
        Me.lblSolidModel.Text = "3D model files:"
        '
        'cmbSolidModel
        '
        Me.cmbSolidModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbSolidModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSolidModel.FormattingEnabled = True
        Me.cmbSolidModel.Items.AddRange(New Object() {"Step", "Parasolid"})
        Me.cmbSolidModel.Location = New System.Drawing.Point(508, 652)
        Me.cmbSolidModel.Name = "cmbSolidModel"
        Me.cmbSolidModel.Size = New System.Drawing.Size(90, 21)
        Me.cmbSolidModel.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.cmbSolidModel, "Type of 3D model files to download")
        '
        'comPDF
        '
        Me.comPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.comPDF.Location = New System.Drawing.Point(8, 650)
        Me.comPDF.Name = "comPDF"
        Me.comPDF.Size = New System.Drawing.Size(75, 27)
        Me.comPDF.TabIndex = 9
        Me.comPDF.Text = "&PDF"
        Me.ToolTip1.SetToolTip(Me.comPDF, "Load the brochure for mag.x systems")
        '
        'comClose
        '
        Me.comClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.comClose.Location = New System.Drawing.Point(917, 650)
        Me.comClose.Name = "comClose"
        Me.comClose.Size = New System.Drawing.Size(75, 27)
        Me.comClose.TabIndex = 10
        Me.comClose.Text = "&Close"
        '
        'frmMagXConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.comClose
        Me.ClientSize = New System.Drawing.Size(1000, 690)
        Me.Controls.Add(Me.grpGr1BaseUnit)
        Me.Controls.Add(Me.grpGr2LightChain)
        Me.Controls.Add(Me.grpGr3FilterPair)
        Me.Controls.Add(Me.grpGr4Misc)
        Me.Controls.Add(Me.grpGr5CameraAdapter)
        Me.Controls.Add(Me.picDrawing)
        Me.Controls.Add(Me.grdPartsList)
        Me.Controls.Add(Me.lblSolidModel)
        Me.Controls.Add(Me.cmbSolidModel)
        Me.Controls.Add(Me.comPDF)
        Me.Controls.Add(Me.comClose)
        Me.MaximizeBox = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1016, 728)
        Me.Name = "frmMagXConfiguration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MagXConfiguration"
        Me.Text = "mag.x Configurator"
        Me.grpGr1BaseUnit.ResumeLayout(False)
        Me.grpGr2LightChain.ResumeLayout(False)
        Me.grpGr3FilterPair.ResumeLayout(False)
        Me.grpGr4Misc.ResumeLayout(False)
        Me.grpGr5CameraAdapter.ResumeLayout(False)
        CType(Me.picDrawing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdPartsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpGr1BaseUnit As System.Windows.Forms.GroupBox
    Friend WithEvents lstGr1BaseUnits As System.Windows.Forms.ListBox
    Friend WithEvents grpGr2LightChain As System.Windows.Forms.GroupBox
    Friend WithEvents lblGr2LightSource As System.Windows.Forms.Label
    Friend WithEvents lstGr2LightSourceOptions As System.Windows.Forms.ListBox
    Friend WithEvents chkGr2_0LightSource As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr2_1FiberGuide As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr2_2FiberAdapter As System.Windows.Forms.CheckBox
    Friend WithEvents lstGr2FiberAdapters As System.Windows.Forms.ListBox
    Friend WithEvents chkGr2_3IllumTube As System.Windows.Forms.CheckBox
    Friend WithEvents grpGr3FilterPair As System.Windows.Forms.GroupBox
    Friend WithEvents lstGr3FilterPairs As System.Windows.Forms.ListBox
    Friend WithEvents grpGr4Misc As System.Windows.Forms.GroupBox
    Friend WithEvents chkGr4_0Piezo As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr4_1Darkfield As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr4_2DIC As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr4_3X95Carrier As System.Windows.Forms.CheckBox
    Friend WithEvents chkGr4_4X95MountDA As System.Windows.Forms.CheckBox
    Friend WithEvents grpGr5CameraAdapter As System.Windows.Forms.GroupBox
    Friend WithEvents lstGr5CAOptions As System.Windows.Forms.ListBox
    Friend WithEvents picDrawing As System.Windows.Forms.PictureBox
    Friend WithEvents grdPartsList As System.Windows.Forms.DataGridView
    Friend WithEvents grdCostCol0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCostCol4 As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents lblSolidModel As System.Windows.Forms.Label
    Friend WithEvents cmbSolidModel As System.Windows.Forms.ComboBox
    Friend WithEvents comPDF As System.Windows.Forms.Button
    Friend WithEvents comClose As System.Windows.Forms.Button
End Class
