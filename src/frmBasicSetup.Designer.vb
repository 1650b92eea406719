<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBasicSetup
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBasicSetup))
        Me.tabLayPnlFooter = New System.Windows.Forms.TableLayoutPanel()
        Me.tabLayPnlButtonsUndo = New System.Windows.Forms.TableLayoutPanel()
        Me.comUndo = New System.Windows.Forms.Button()
        Me.comRedo = New System.Windows.Forms.Button()
        Me.cmbSensor_CameraAdaptors = New System.Windows.Forms.ComboBox()
        Me.picLogoMain = New System.Windows.Forms.PictureBox()
        Me.tabLayPnlButtons = New System.Windows.Forms.TableLayoutPanel()
        Me.comOK = New System.Windows.Forms.Button()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.chkFlagShowCameraSensors = New System.Windows.Forms.CheckBox()
        Me.chkFlagShowLenses = New System.Windows.Forms.CheckBox()
        Me.chkOverrideSensorData = New System.Windows.Forms.CheckBox()
        Me.lblKeyParamDistFWD = New System.Windows.Forms.Label()
        Me.lblKeyParamDistEFL = New System.Windows.Forms.Label()
        Me.lblKeyParamSectDist = New System.Windows.Forms.Label()
        Me.lblKeyParamSectRes = New System.Windows.Forms.Label()
        Me.lblKeyParamDimObj = New System.Windows.Forms.Label()
        Me.lblKeyParamDimSensor = New System.Windows.Forms.Label()
        Me.lblKeyParamResObj = New System.Windows.Forms.Label()
        Me.lblKeyParamResSensor = New System.Windows.Forms.Label()
        Me.lblKeyParamSectDim = New System.Windows.Forms.Label()
        Me.txtKeyParam_DimObj = New System.Windows.Forms.TextBox()
        Me.txtKeyParam_DimSensor = New System.Windows.Forms.TextBox()
        Me.txtKeyParam_ResObj = New System.Windows.Forms.TextBox()
        Me.txtKeyParam_ResSensor = New System.Windows.Forms.TextBox()
        Me.txtKeyParam_DistFWD = New System.Windows.Forms.TextBox()
        Me.txtKeyParam_DistEFL = New System.Windows.Forms.TextBox()
        Me.cmbResCnvFactor = New System.Windows.Forms.ComboBox()
        Me.lblKeyParams = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstKeyParamObjSizeDim = New System.Windows.Forms.ListBox()
        Me.chkFlagShowBackCurvesPrimary = New System.Windows.Forms.CheckBox()
        Me.chkFlagShowBackCurvesSecondary = New System.Windows.Forms.CheckBox()
        Me.chkFlagShowScaleButtons = New System.Windows.Forms.CheckBox()
        Me.comKeyParam_DimSensor_Reset = New System.Windows.Forms.Button()
        Me.comKeyParam_DimObject_Reset = New System.Windows.Forms.Button()
        Me.comKeyParam_DimFWDReset = New System.Windows.Forms.Button()
        Me.cmbKeyParamCombo = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tabLayPnlKeyParams = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSysRes = New System.Windows.Forms.Label()
        Me.lstSysRes = New System.Windows.Forms.ListBox()
        Me.lblKeyParamSensors = New System.Windows.Forms.Label()
        Me.tabLayPnlKeyParamsSensor = New System.Windows.Forms.TableLayoutPanel()
        Me.chkKeyParamSensorLineScan = New System.Windows.Forms.CheckBox()
        Me.lblKeyParamObjSizeDim = New System.Windows.Forms.Label()
        Me.lblKeyParamResObj_value = New System.Windows.Forms.Label()
        Me.lblKeyParamResSensor_value = New System.Windows.Forms.Label()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.lstSensor_CameraAdaptors = New System.Windows.Forms.ListBox()
        Me.lblLenses_currItems = New System.Windows.Forms.Label()
        Me.contextMenuStripSensors = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.picSysRes = New System.Windows.Forms.PictureBox()
        Me.lstLenses = New System.Windows.Forms.ListBox()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.prnPrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.dlgPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.tabLayPnlFooter.SuspendLayout()
        Me.tabLayPnlButtonsUndo.SuspendLayout()
        CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLayPnlButtons.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tabLayPnlKeyParams.SuspendLayout()
        Me.tabLayPnlKeyParamsSensor.SuspendLayout()
        CType(Me.picSysRes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabLayPnlFooter
        '
        Me.tabLayPnlFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlFooter.BackColor = System.Drawing.SystemColors.Control
        Me.tabLayPnlFooter.ColumnCount = 7
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tabLayPnlFooter.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlFooter.Controls.Add(Me.tabLayPnlButtonsUndo, 0, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.cmbSensor_CameraAdaptors, 5, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.picLogoMain, 0, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.tabLayPnlButtons, 6, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.chkFlagShowCameraSensors, 4, 0)
        Me.tabLayPnlFooter.Controls.Add(Me.chkFlagShowLenses, 2, 0)
        Me.tabLayPnlFooter.Location = New System.Drawing.Point(6, 685)
        Me.tabLayPnlFooter.Name = "tabLayPnlFooter"
        Me.tabLayPnlFooter.Padding = New System.Windows.Forms.Padding(0, 0, 5, 0)
        Me.tabLayPnlFooter.RowCount = 1
        Me.tabLayPnlFooter.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlFooter.Size = New System.Drawing.Size(828, 50)
        Me.tabLayPnlFooter.TabIndex = 111
        '
        'tabLayPnlButtonsUndo
        '
        Me.tabLayPnlButtonsUndo.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tabLayPnlButtonsUndo.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtonsUndo.ColumnCount = 2
        Me.tabLayPnlButtonsUndo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtonsUndo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtonsUndo.Controls.Add(Me.comUndo, 0, 0)
        Me.tabLayPnlButtonsUndo.Controls.Add(Me.comRedo, 1, 0)
        Me.tabLayPnlButtonsUndo.Location = New System.Drawing.Point(178, 6)
        Me.tabLayPnlButtonsUndo.Name = "tabLayPnlButtonsUndo"
        Me.tabLayPnlButtonsUndo.RowCount = 1
        Me.tabLayPnlButtonsUndo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtonsUndo.Size = New System.Drawing.Size(164, 37)
        Me.tabLayPnlButtonsUndo.TabIndex = 112
        '
        'comUndo
        '
        Me.comUndo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comUndo.Location = New System.Drawing.Point(3, 5)
        Me.comUndo.Name = "comUndo"
        Me.comUndo.Size = New System.Drawing.Size(75, 27)
        Me.comUndo.TabIndex = 13
        Me.comUndo.Text = "&Undo"
        Me.ToolTip1.SetToolTip(Me.comUndo, "Undo change to parameeters")
        '
        'comRedo
        '
        Me.comRedo.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.comRedo.Location = New System.Drawing.Point(89, 5)
        Me.comRedo.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.comRedo.Name = "comRedo"
        Me.comRedo.Size = New System.Drawing.Size(75, 27)
        Me.comRedo.TabIndex = 14
        Me.comRedo.Text = "&Redo"
        Me.ToolTip1.SetToolTip(Me.comRedo, "Redo change to parameeters")
        '
        'cmbSensor_CameraAdaptors
        '
        Me.cmbSensor_CameraAdaptors.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbSensor_CameraAdaptors.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.cmbSensor_CameraAdaptors.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSensor_CameraAdaptors.FormattingEnabled = True
        Me.cmbSensor_CameraAdaptors.Location = New System.Drawing.Point(523, 14)
        Me.cmbSensor_CameraAdaptors.Name = "cmbSensor_CameraAdaptors"
        Me.cmbSensor_CameraAdaptors.Size = New System.Drawing.Size(114, 21)
        Me.cmbSensor_CameraAdaptors.TabIndex = 120
        Me.ToolTip1.SetToolTip(Me.cmbSensor_CameraAdaptors, "Show cameras for a specific camera adapter")
        '
        'picLogoMain
        '
        Me.picLogoMain.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.picLogoMain.BackColor = System.Drawing.Color.White
        Me.picLogoMain.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picLogoMain.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLogoMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picLogoMain.Image = CType(resources.GetObject("picLogoMain.Image"), System.Drawing.Image)
        Me.picLogoMain.Location = New System.Drawing.Point(0, 0)
        Me.picLogoMain.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.picLogoMain.Name = "picLogoMain"
        Me.picLogoMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLogoMain.Size = New System.Drawing.Size(163, 47)
        Me.picLogoMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLogoMain.TabIndex = 111
        Me.picLogoMain.TabStop = False
        '
        'tabLayPnlButtons
        '
        Me.tabLayPnlButtons.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tabLayPnlButtons.BackColor = System.Drawing.Color.Transparent
        Me.tabLayPnlButtons.ColumnCount = 2
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlButtons.Controls.Add(Me.comOK, 0, 0)
        Me.tabLayPnlButtons.Controls.Add(Me.comCancel, 1, 0)
        Me.tabLayPnlButtons.Location = New System.Drawing.Point(656, 6)
        Me.tabLayPnlButtons.Name = "tabLayPnlButtons"
        Me.tabLayPnlButtons.RowCount = 1
        Me.tabLayPnlButtons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlButtons.Size = New System.Drawing.Size(164, 37)
        Me.tabLayPnlButtons.TabIndex = 110
        '
        'comOK
        '
        Me.comOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.comOK.Location = New System.Drawing.Point(3, 5)
        Me.comOK.Name = "comOK"
        Me.comOK.Size = New System.Drawing.Size(75, 27)
        Me.comOK.TabIndex = 16
        Me.comOK.Text = "&OK"
        '
        'comCancel
        '
        Me.comCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.comCancel.Location = New System.Drawing.Point(89, 5)
        Me.comCancel.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Size = New System.Drawing.Size(75, 27)
        Me.comCancel.TabIndex = 17
        Me.comCancel.Text = "&Cancel"
        '
        'chkFlagShowCameraSensors
        '
        Me.chkFlagShowCameraSensors.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkFlagShowCameraSensors.Location = New System.Drawing.Point(446, 3)
        Me.chkFlagShowCameraSensors.Margin = New System.Windows.Forms.Padding(1, 3, 3, 3)
        Me.chkFlagShowCameraSensors.Name = "chkFlagShowCameraSensors"
        Me.chkFlagShowCameraSensors.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.chkFlagShowCameraSensors.Size = New System.Drawing.Size(71, 44)
        Me.chkFlagShowCameraSensors.TabIndex = 113
        Me.chkFlagShowCameraSensors.Text = "Show Cameras"
        Me.chkFlagShowCameraSensors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkFlagShowCameraSensors, "Show real camera sensor data")
        Me.chkFlagShowCameraSensors.UseVisualStyleBackColor = True
        '
        'chkFlagShowLenses
        '
        Me.chkFlagShowLenses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkFlagShowLenses.Location = New System.Drawing.Point(348, 3)
        Me.chkFlagShowLenses.Name = "chkFlagShowLenses"
        Me.chkFlagShowLenses.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.chkFlagShowLenses.Size = New System.Drawing.Size(74, 44)
        Me.chkFlagShowLenses.TabIndex = 114
        Me.chkFlagShowLenses.Text = "Show Lenses"
        Me.chkFlagShowLenses.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkFlagShowLenses.UseVisualStyleBackColor = True
        '
        'chkOverrideSensorData
        '
        Me.chkOverrideSensorData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.chkOverrideSensorData.AutoSize = True
        Me.chkOverrideSensorData.Location = New System.Drawing.Point(325, 504)
        Me.chkOverrideSensorData.Name = "chkOverrideSensorData"
        Me.chkOverrideSensorData.Size = New System.Drawing.Size(171, 17)
        Me.chkOverrideSensorData.TabIndex = 15
        Me.chkOverrideSensorData.Text = "Override custom sensor values"
        Me.ToolTip1.SetToolTip(Me.chkOverrideSensorData, "Use 'custom' sensor values instead of the current settings")
        Me.chkOverrideSensorData.UseVisualStyleBackColor = True
        Me.chkOverrideSensorData.Visible = False
        '
        'lblKeyParamDistFWD
        '
        Me.lblKeyParamDistFWD.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamDistFWD.AutoSize = True
        Me.lblKeyParamDistFWD.Location = New System.Drawing.Point(3, 311)
        Me.lblKeyParamDistFWD.Name = "lblKeyParamDistFWD"
        Me.lblKeyParamDistFWD.Size = New System.Drawing.Size(124, 26)
        Me.lblKeyParamDistFWD.TabIndex = 14
        Me.lblKeyParamDistFWD.Text = "Free working distance [FWD]"
        Me.lblKeyParamDistFWD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeyParamDistEFL
        '
        Me.lblKeyParamDistEFL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamDistEFL.Location = New System.Drawing.Point(3, 351)
        Me.lblKeyParamDistEFL.Name = "lblKeyParamDistEFL"
        Me.lblKeyParamDistEFL.Size = New System.Drawing.Size(124, 13)
        Me.lblKeyParamDistEFL.TabIndex = 15
        Me.lblKeyParamDistEFL.Text = "Focal length [EFL]"
        Me.lblKeyParamDistEFL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeyParamSectDist
        '
        Me.lblKeyParamSectDist.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamSectDist.AutoSize = True
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lblKeyParamSectDist, 3)
        Me.lblKeyParamSectDist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParamSectDist.Location = New System.Drawing.Point(3, 276)
        Me.lblKeyParamSectDist.Name = "lblKeyParamSectDist"
        Me.lblKeyParamSectDist.Padding = New System.Windows.Forms.Padding(0, 10, 0, 5)
        Me.lblKeyParamSectDist.Size = New System.Drawing.Size(254, 31)
        Me.lblKeyParamSectDist.TabIndex = 6
        Me.lblKeyParamSectDist.Text = "Distances [mm]"
        Me.lblKeyParamSectDist.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeyParamSectRes
        '
        Me.lblKeyParamSectRes.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamSectRes.AutoSize = True
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lblKeyParamSectRes, 3)
        Me.lblKeyParamSectRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParamSectRes.Location = New System.Drawing.Point(3, 150)
        Me.lblKeyParamSectRes.Name = "lblKeyParamSectRes"
        Me.lblKeyParamSectRes.Padding = New System.Windows.Forms.Padding(0, 10, 0, 5)
        Me.lblKeyParamSectRes.Size = New System.Drawing.Size(254, 31)
        Me.lblKeyParamSectRes.TabIndex = 5
        Me.lblKeyParamSectRes.Text = "Resolutions [um]"
        Me.lblKeyParamSectRes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeyParamDimObj
        '
        Me.lblKeyParamDimObj.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamDimObj.Location = New System.Drawing.Point(3, 89)
        Me.lblKeyParamDimObj.Name = "lblKeyParamDimObj"
        Me.lblKeyParamDimObj.Size = New System.Drawing.Size(124, 19)
        Me.lblKeyParamDimObj.TabIndex = 0
        Me.lblKeyParamDimObj.Text = "Object size [full]"
        Me.lblKeyParamDimObj.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblKeyParamDimSensor
        '
        Me.lblKeyParamDimSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamDimSensor.Location = New System.Drawing.Point(3, 119)
        Me.lblKeyParamDimSensor.Name = "lblKeyParamDimSensor"
        Me.lblKeyParamDimSensor.Size = New System.Drawing.Size(124, 28)
        Me.lblKeyParamDimSensor.TabIndex = 1
        Me.lblKeyParamDimSensor.Text = "Sensor size [full] "
        Me.lblKeyParamDimSensor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeyParamResObj
        '
        Me.lblKeyParamResObj.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamResObj.Location = New System.Drawing.Point(3, 184)
        Me.lblKeyParamResObj.Name = "lblKeyParamResObj"
        Me.lblKeyParamResObj.Size = New System.Drawing.Size(124, 28)
        Me.lblKeyParamResObj.TabIndex = 2
        Me.lblKeyParamResObj.Text = "Smallest detectable feature size"
        Me.lblKeyParamResObj.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeyParamResSensor
        '
        Me.lblKeyParamResSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamResSensor.Location = New System.Drawing.Point(3, 218)
        Me.lblKeyParamResSensor.Name = "lblKeyParamResSensor"
        Me.lblKeyParamResSensor.Size = New System.Drawing.Size(124, 28)
        Me.lblKeyParamResSensor.TabIndex = 3
        Me.lblKeyParamResSensor.Text = "Sensor pixel size"
        Me.lblKeyParamResSensor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeyParamSectDim
        '
        Me.lblKeyParamSectDim.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamSectDim.AutoSize = True
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lblKeyParamSectDim, 3)
        Me.lblKeyParamSectDim.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParamSectDim.Location = New System.Drawing.Point(3, 53)
        Me.lblKeyParamSectDim.Name = "lblKeyParamSectDim"
        Me.lblKeyParamSectDim.Padding = New System.Windows.Forms.Padding(0, 8, 0, 5)
        Me.lblKeyParamSectDim.Size = New System.Drawing.Size(254, 29)
        Me.lblKeyParamSectDim.TabIndex = 4
        Me.lblKeyParamSectDim.Text = "Dimensions [mm]"
        Me.lblKeyParamSectDim.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKeyParam_DimObj
        '
        Me.txtKeyParam_DimObj.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKeyParam_DimObj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyParam_DimObj.ForeColor = System.Drawing.Color.Maroon
        Me.txtKeyParam_DimObj.Location = New System.Drawing.Point(133, 88)
        Me.txtKeyParam_DimObj.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtKeyParam_DimObj.Name = "txtKeyParam_DimObj"
        Me.txtKeyParam_DimObj.Size = New System.Drawing.Size(72, 22)
        Me.txtKeyParam_DimObj.TabIndex = 1
        '
        'txtKeyParam_DimSensor
        '
        Me.txtKeyParam_DimSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKeyParam_DimSensor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyParam_DimSensor.ForeColor = System.Drawing.Color.Maroon
        Me.txtKeyParam_DimSensor.Location = New System.Drawing.Point(133, 122)
        Me.txtKeyParam_DimSensor.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtKeyParam_DimSensor.Name = "txtKeyParam_DimSensor"
        Me.txtKeyParam_DimSensor.Size = New System.Drawing.Size(72, 22)
        Me.txtKeyParam_DimSensor.TabIndex = 2
        '
        'txtKeyParam_ResObj
        '
        Me.txtKeyParam_ResObj.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKeyParam_ResObj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyParam_ResObj.Location = New System.Drawing.Point(133, 187)
        Me.txtKeyParam_ResObj.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtKeyParam_ResObj.Name = "txtKeyParam_ResObj"
        Me.txtKeyParam_ResObj.Size = New System.Drawing.Size(72, 22)
        Me.txtKeyParam_ResObj.TabIndex = 3
        '
        'txtKeyParam_ResSensor
        '
        Me.txtKeyParam_ResSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKeyParam_ResSensor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyParam_ResSensor.Location = New System.Drawing.Point(133, 221)
        Me.txtKeyParam_ResSensor.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtKeyParam_ResSensor.Name = "txtKeyParam_ResSensor"
        Me.txtKeyParam_ResSensor.Size = New System.Drawing.Size(72, 22)
        Me.txtKeyParam_ResSensor.TabIndex = 4
        '
        'txtKeyParam_DistFWD
        '
        Me.txtKeyParam_DistFWD.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKeyParam_DistFWD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyParam_DistFWD.Location = New System.Drawing.Point(133, 313)
        Me.txtKeyParam_DistFWD.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtKeyParam_DistFWD.Name = "txtKeyParam_DistFWD"
        Me.txtKeyParam_DistFWD.Size = New System.Drawing.Size(72, 22)
        Me.txtKeyParam_DistFWD.TabIndex = 6
        '
        'txtKeyParam_DistEFL
        '
        Me.txtKeyParam_DistEFL.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.txtKeyParam_DistEFL, 2)
        Me.txtKeyParam_DistEFL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyParam_DistEFL.Location = New System.Drawing.Point(133, 347)
        Me.txtKeyParam_DistEFL.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtKeyParam_DistEFL.Name = "txtKeyParam_DistEFL"
        Me.txtKeyParam_DistEFL.Size = New System.Drawing.Size(124, 22)
        Me.txtKeyParam_DistEFL.TabIndex = 7
        '
        'cmbResCnvFactor
        '
        Me.cmbResCnvFactor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.cmbResCnvFactor, 3)
        Me.cmbResCnvFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbResCnvFactor.FormattingEnabled = True
        Me.cmbResCnvFactor.Items.AddRange(New Object() {"comfortable sensor resolution [Nyquist Limit/2]", "maximum sensor resolution [Nyquist Limit]"})
        Me.cmbResCnvFactor.Location = New System.Drawing.Point(3, 252)
        Me.cmbResCnvFactor.Name = "cmbResCnvFactor"
        Me.cmbResCnvFactor.Size = New System.Drawing.Size(254, 21)
        Me.cmbResCnvFactor.TabIndex = 5
        '
        'lblKeyParams
        '
        Me.lblKeyParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lblKeyParams, 3)
        Me.lblKeyParams.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParams.Location = New System.Drawing.Point(3, 0)
        Me.lblKeyParams.Name = "lblKeyParams"
        Me.lblKeyParams.Size = New System.Drawing.Size(254, 24)
        Me.lblKeyParams.TabIndex = 114
        Me.lblKeyParams.Text = "Key parameter combinations"
        Me.lblKeyParams.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstKeyParamObjSizeDim
        '
        Me.lstKeyParamObjSizeDim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstKeyParamObjSizeDim.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstKeyParamObjSizeDim.FormattingEnabled = True
        Me.lstKeyParamObjSizeDim.Items.AddRange(New Object() {"height", "width", "diagonal"})
        Me.lstKeyParamObjSizeDim.Location = New System.Drawing.Point(196, 5)
        Me.lstKeyParamObjSizeDim.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.lstKeyParamObjSizeDim.Name = "lstKeyParamObjSizeDim"
        Me.lstKeyParamObjSizeDim.Size = New System.Drawing.Size(55, 39)
        Me.lstKeyParamObjSizeDim.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.lstKeyParamObjSizeDim, "FOV key dimension")
        '
        'chkFlagShowBackCurvesPrimary
        '
        Me.chkFlagShowBackCurvesPrimary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkFlagShowBackCurvesPrimary.AutoSize = True
        Me.chkFlagShowBackCurvesPrimary.Location = New System.Drawing.Point(370, 665)
        Me.chkFlagShowBackCurvesPrimary.Name = "chkFlagShowBackCurvesPrimary"
        Me.chkFlagShowBackCurvesPrimary.Size = New System.Drawing.Size(182, 17)
        Me.chkFlagShowBackCurvesPrimary.TabIndex = 11
        Me.chkFlagShowBackCurvesPrimary.Text = "Background curves - primary axis"
        Me.ToolTip1.SetToolTip(Me.chkFlagShowBackCurvesPrimary, "Show curves from current point on primary axes for different magnifications")
        Me.chkFlagShowBackCurvesPrimary.UseVisualStyleBackColor = True
        '
        'chkFlagShowBackCurvesSecondary
        '
        Me.chkFlagShowBackCurvesSecondary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkFlagShowBackCurvesSecondary.AutoSize = True
        Me.chkFlagShowBackCurvesSecondary.Location = New System.Drawing.Point(568, 665)
        Me.chkFlagShowBackCurvesSecondary.Name = "chkFlagShowBackCurvesSecondary"
        Me.chkFlagShowBackCurvesSecondary.Size = New System.Drawing.Size(173, 17)
        Me.chkFlagShowBackCurvesSecondary.TabIndex = 12
        Me.chkFlagShowBackCurvesSecondary.Text = "Background curves - other axis"
        Me.ToolTip1.SetToolTip(Me.chkFlagShowBackCurvesSecondary, "Show curves from point on opposite axis for different mag values")
        Me.chkFlagShowBackCurvesSecondary.UseVisualStyleBackColor = True
        '
        'chkFlagShowScaleButtons
        '
        Me.chkFlagShowScaleButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkFlagShowScaleButtons.AutoSize = True
        Me.chkFlagShowScaleButtons.Location = New System.Drawing.Point(271, 665)
        Me.chkFlagShowScaleButtons.Name = "chkFlagShowScaleButtons"
        Me.chkFlagShowScaleButtons.Size = New System.Drawing.Size(91, 17)
        Me.chkFlagShowScaleButtons.TabIndex = 10
        Me.chkFlagShowScaleButtons.Text = "Scale buttons"
        Me.ToolTip1.SetToolTip(Me.chkFlagShowScaleButtons, "Show buttons to change max/min for scales")
        Me.chkFlagShowScaleButtons.UseVisualStyleBackColor = True
        '
        'comKeyParam_DimSensor_Reset
        '
        Me.comKeyParam_DimSensor_Reset.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comKeyParam_DimSensor_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comKeyParam_DimSensor_Reset.Location = New System.Drawing.Point(208, 119)
        Me.comKeyParam_DimSensor_Reset.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.comKeyParam_DimSensor_Reset.Name = "comKeyParam_DimSensor_Reset"
        Me.comKeyParam_DimSensor_Reset.Size = New System.Drawing.Size(52, 28)
        Me.comKeyParam_DimSensor_Reset.TabIndex = 122
        Me.comKeyParam_DimSensor_Reset.Text = "Reset S"
        Me.ToolTip1.SetToolTip(Me.comKeyParam_DimSensor_Reset, "Reset Sensor size to main program value")
        Me.comKeyParam_DimSensor_Reset.UseVisualStyleBackColor = True
        '
        'comKeyParam_DimObject_Reset
        '
        Me.comKeyParam_DimObject_Reset.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comKeyParam_DimObject_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comKeyParam_DimObject_Reset.Location = New System.Drawing.Point(208, 85)
        Me.comKeyParam_DimObject_Reset.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.comKeyParam_DimObject_Reset.Name = "comKeyParam_DimObject_Reset"
        Me.comKeyParam_DimObject_Reset.Size = New System.Drawing.Size(52, 28)
        Me.comKeyParam_DimObject_Reset.TabIndex = 123
        Me.comKeyParam_DimObject_Reset.Text = "Reset 0bj"
        Me.ToolTip1.SetToolTip(Me.comKeyParam_DimObject_Reset, "Reset Object size to main program value")
        Me.comKeyParam_DimObject_Reset.UseVisualStyleBackColor = True
        '
        'comKeyParam_DimFWDReset
        '
        Me.comKeyParam_DimFWDReset.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comKeyParam_DimFWDReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comKeyParam_DimFWDReset.Location = New System.Drawing.Point(208, 310)
        Me.comKeyParam_DimFWDReset.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.comKeyParam_DimFWDReset.Name = "comKeyParam_DimFWDReset"
        Me.comKeyParam_DimFWDReset.Size = New System.Drawing.Size(52, 28)
        Me.comKeyParam_DimFWDReset.TabIndex = 124
        Me.comKeyParam_DimFWDReset.Text = "Reset F"
        Me.ToolTip1.SetToolTip(Me.comKeyParam_DimFWDReset, "Reset FWD to main program value")
        Me.comKeyParam_DimFWDReset.UseVisualStyleBackColor = True
        '
        'cmbKeyParamCombo
        '
        Me.cmbKeyParamCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.cmbKeyParamCombo, 4)
        Me.cmbKeyParamCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeyParamCombo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbKeyParamCombo.FormattingEnabled = True
        Me.cmbKeyParamCombo.Items.AddRange(New Object() {"Object & sensor sizes. Object resolution", "Object & sensor sizes. Sensor resolution", "Object & sensor resolutions. Object size", "Object & sensor resolutions. Sensor size"})
        Me.cmbKeyParamCombo.Location = New System.Drawing.Point(3, 27)
        Me.cmbKeyParamCombo.Name = "cmbKeyParamCombo"
        Me.cmbKeyParamCombo.Size = New System.Drawing.Size(254, 23)
        Me.cmbKeyParamCombo.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 4, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label8, 2)
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(135, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Label8.Size = New System.Drawing.Size(62, 37)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Distances"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(37, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.Label9.Size = New System.Drawing.Size(28, 85)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Resolutions"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLayPnlKeyParams
        '
        Me.tabLayPnlKeyParams.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParams.ColumnCount = 3
        Me.tabLayPnlKeyParams.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tabLayPnlKeyParams.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tabLayPnlKeyParams.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tabLayPnlKeyParams.Controls.Add(Me.txtKeyParam_DistEFL, 1, 12)
        Me.tabLayPnlKeyParams.Controls.Add(Me.txtKeyParam_DistFWD, 1, 11)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamDistEFL, 0, 12)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamDistFWD, 0, 11)
        Me.tabLayPnlKeyParams.Controls.Add(Me.cmbKeyParamCombo, 0, 1)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamSectDist, 0, 10)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamSectDim, 0, 2)
        Me.tabLayPnlKeyParams.Controls.Add(Me.txtKeyParam_ResSensor, 1, 8)
        Me.tabLayPnlKeyParams.Controls.Add(Me.txtKeyParam_ResObj, 1, 7)
        Me.tabLayPnlKeyParams.Controls.Add(Me.cmbResCnvFactor, 0, 9)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamResSensor, 0, 8)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamResObj, 0, 7)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamSectRes, 0, 6)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamDimObj, 0, 3)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamDimSensor, 0, 5)
        Me.tabLayPnlKeyParams.Controls.Add(Me.txtKeyParam_DimObj, 1, 3)
        Me.tabLayPnlKeyParams.Controls.Add(Me.txtKeyParam_DimSensor, 1, 5)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParams, 0, 0)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblSysRes, 0, 16)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lstSysRes, 0, 17)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamSensors, 0, 13)
        Me.tabLayPnlKeyParams.Controls.Add(Me.tabLayPnlKeyParamsSensor, 0, 14)
        Me.tabLayPnlKeyParams.Controls.Add(Me.comKeyParam_DimSensor_Reset, 2, 5)
        Me.tabLayPnlKeyParams.Controls.Add(Me.comKeyParam_DimObject_Reset, 2, 3)
        Me.tabLayPnlKeyParams.Controls.Add(Me.comKeyParam_DimFWDReset, 2, 11)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamResObj_value, 2, 7)
        Me.tabLayPnlKeyParams.Controls.Add(Me.lblKeyParamResSensor_value, 2, 8)
        Me.tabLayPnlKeyParams.Location = New System.Drawing.Point(5, 5)
        Me.tabLayPnlKeyParams.Name = "tabLayPnlKeyParams"
        Me.tabLayPnlKeyParams.RowCount = 18
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParams.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabLayPnlKeyParams.Size = New System.Drawing.Size(260, 677)
        Me.tabLayPnlKeyParams.TabIndex = 116
        '
        'lblSysRes
        '
        Me.lblSysRes.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSysRes.AutoSize = True
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lblSysRes, 3)
        Me.lblSysRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSysRes.Location = New System.Drawing.Point(3, 458)
        Me.lblSysRes.Name = "lblSysRes"
        Me.lblSysRes.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.lblSysRes.Size = New System.Drawing.Size(254, 26)
        Me.lblSysRes.TabIndex = 116
        Me.lblSysRes.Text = "Solution system values:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblSysRes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lstSysRes
        '
        Me.lstSysRes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSysRes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lstSysRes, 3)
        Me.lstSysRes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSysRes.FormattingEnabled = True
        Me.lstSysRes.ItemHeight = 15
        Me.lstSysRes.Location = New System.Drawing.Point(3, 487)
        Me.lstSysRes.Name = "lstSysRes"
        Me.lstSysRes.Size = New System.Drawing.Size(254, 180)
        Me.lstSysRes.TabIndex = 117
        Me.lstSysRes.TabStop = False
        '
        'lblKeyParamSensors
        '
        Me.lblKeyParamSensors.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.lblKeyParamSensors, 2)
        Me.lblKeyParamSensors.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParamSensors.Location = New System.Drawing.Point(3, 375)
        Me.lblKeyParamSensors.Name = "lblKeyParamSensors"
        Me.lblKeyParamSensors.Padding = New System.Windows.Forms.Padding(0, 8, 0, 2)
        Me.lblKeyParamSensors.Size = New System.Drawing.Size(202, 28)
        Me.lblKeyParamSensors.TabIndex = 118
        Me.lblKeyParamSensors.Text = "Sensor options:"
        Me.lblKeyParamSensors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabLayPnlKeyParamsSensor
        '
        Me.tabLayPnlKeyParamsSensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabLayPnlKeyParamsSensor.AutoSize = True
        Me.tabLayPnlKeyParamsSensor.ColumnCount = 3
        Me.tabLayPnlKeyParams.SetColumnSpan(Me.tabLayPnlKeyParamsSensor, 3)
        Me.tabLayPnlKeyParamsSensor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tabLayPnlKeyParamsSensor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tabLayPnlKeyParamsSensor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tabLayPnlKeyParamsSensor.Controls.Add(Me.lstKeyParamObjSizeDim, 2, 0)
        Me.tabLayPnlKeyParamsSensor.Controls.Add(Me.chkKeyParamSensorLineScan, 0, 0)
        Me.tabLayPnlKeyParamsSensor.Controls.Add(Me.lblKeyParamObjSizeDim, 1, 0)
        Me.tabLayPnlKeyParamsSensor.Location = New System.Drawing.Point(3, 406)
        Me.tabLayPnlKeyParamsSensor.Name = "tabLayPnlKeyParamsSensor"
        Me.tabLayPnlKeyParamsSensor.RowCount = 1
        Me.tabLayPnlKeyParamsSensor.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabLayPnlKeyParamsSensor.Size = New System.Drawing.Size(254, 49)
        Me.tabLayPnlKeyParamsSensor.TabIndex = 121
        '
        'chkKeyParamSensorLineScan
        '
        Me.chkKeyParamSensorLineScan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkKeyParamSensorLineScan.AutoSize = True
        Me.chkKeyParamSensorLineScan.Location = New System.Drawing.Point(6, 3)
        Me.chkKeyParamSensorLineScan.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.chkKeyParamSensorLineScan.Name = "chkKeyParamSensorLineScan"
        Me.chkKeyParamSensorLineScan.Size = New System.Drawing.Size(91, 43)
        Me.chkKeyParamSensorLineScan.TabIndex = 8
        Me.chkKeyParamSensorLineScan.Text = "Line scan detector"
        Me.chkKeyParamSensorLineScan.UseVisualStyleBackColor = True
        '
        'lblKeyParamObjSizeDim
        '
        Me.lblKeyParamObjSizeDim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamObjSizeDim.AutoSize = True
        Me.lblKeyParamObjSizeDim.Location = New System.Drawing.Point(118, 0)
        Me.lblKeyParamObjSizeDim.Name = "lblKeyParamObjSizeDim"
        Me.lblKeyParamObjSizeDim.Size = New System.Drawing.Size(54, 49)
        Me.lblKeyParamObjSizeDim.TabIndex = 121
        Me.lblKeyParamObjSizeDim.Text = "FOV key dimension"
        Me.lblKeyParamObjSizeDim.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKeyParamResObj_value
        '
        Me.lblKeyParamResObj_value.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamResObj_value.AutoSize = True
        Me.lblKeyParamResObj_value.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParamResObj_value.Location = New System.Drawing.Point(211, 186)
        Me.lblKeyParamResObj_value.Name = "lblKeyParamResObj_value"
        Me.lblKeyParamResObj_value.Size = New System.Drawing.Size(46, 24)
        Me.lblKeyParamResObj_value.TabIndex = 125
        Me.lblKeyParamResObj_value.Text = "55.6 lp/mm"
        '
        'lblKeyParamResSensor_value
        '
        Me.lblKeyParamResSensor_value.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblKeyParamResSensor_value.AutoSize = True
        Me.lblKeyParamResSensor_value.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyParamResSensor_value.Location = New System.Drawing.Point(211, 220)
        Me.lblKeyParamResSensor_value.Name = "lblKeyParamResSensor_value"
        Me.lblKeyParamResSensor_value.Size = New System.Drawing.Size(46, 24)
        Me.lblKeyParamResSensor_value.TabIndex = 126
        Me.lblKeyParamResSensor_value.Text = "202 lp/mm"
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = "ValteLix.chm"
        '
        'lstSensor_CameraAdaptors
        '
        Me.lstSensor_CameraAdaptors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSensor_CameraAdaptors.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lstSensor_CameraAdaptors.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSensor_CameraAdaptors.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSensor_CameraAdaptors.FormattingEnabled = True
        Me.lstSensor_CameraAdaptors.ItemHeight = 12
        Me.lstSensor_CameraAdaptors.Items.AddRange(New Object() {"All Camera Adaptors", "  C-Mount", "  F-Mount", "  M42", "  M58", "  M72", "  M90", "  M95", "  S-mount"})
        Me.lstSensor_CameraAdaptors.Location = New System.Drawing.Point(360, 527)
        Me.lstSensor_CameraAdaptors.Name = "lstSensor_CameraAdaptors"
        Me.lstSensor_CameraAdaptors.Size = New System.Drawing.Size(105, 108)
        Me.lstSensor_CameraAdaptors.TabIndex = 118
        '
        'lblLenses_currItems
        '
        Me.lblLenses_currItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLenses_currItems.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.lblLenses_currItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLenses_currItems.Location = New System.Drawing.Point(575, 504)
        Me.lblLenses_currItems.Margin = New System.Windows.Forms.Padding(23, 0, 3, 0)
        Me.lblLenses_currItems.Name = "lblLenses_currItems"
        Me.lblLenses_currItems.Size = New System.Drawing.Size(68, 147)
        Me.lblLenses_currItems.TabIndex = 119
        Me.lblLenses_currItems.Text = "possible lenses"
        Me.lblLenses_currItems.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'contextMenuStripSensors
        '
        Me.contextMenuStripSensors.Name = "contextMenuStripSensors"
        Me.contextMenuStripSensors.Size = New System.Drawing.Size(61, 4)
        '
        'picSysRes
        '
        Me.picSysRes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSysRes.BackColor = System.Drawing.Color.White
        Me.picSysRes.Location = New System.Drawing.Point(279, 8)
        Me.picSysRes.Name = "picSysRes"
        Me.picSysRes.Size = New System.Drawing.Size(555, 651)
        Me.picSysRes.TabIndex = 117
        Me.picSysRes.TabStop = False
        '
        'lstLenses
        '
        Me.lstLenses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLenses.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.lstLenses.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstLenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstLenses.FormattingEnabled = True
        Me.lstLenses.ItemHeight = 12
        Me.lstLenses.Items.AddRange(New Object() {"lens1", "lens 2", "lens 3", "lens 4", "lens 5"})
        Me.lstLenses.Location = New System.Drawing.Point(649, 504)
        Me.lstLenses.MinimumSize = New System.Drawing.Size(2, 30)
        Me.lstLenses.Name = "lstLenses"
        Me.lstLenses.Size = New System.Drawing.Size(172, 122)
        Me.lstLenses.TabIndex = 120
        Me.lstLenses.Visible = False
        '
        'comPrint
        '
        Me.comPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.comPrint.Location = New System.Drawing.Point(751, 661)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.Size = New System.Drawing.Size(75, 23)
        Me.comPrint.TabIndex = 121
        Me.comPrint.Text = "Print"
        Me.comPrint.UseVisualStyleBackColor = True
        Me.comPrint.Visible = False
        '
        'dlgPrintDialog
        '
        Me.dlgPrintDialog.UseEXDialog = True
        '
        'frmBasicSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(834, 732)
        Me.Controls.Add(Me.comPrint)
        Me.Controls.Add(Me.lstLenses)
        Me.Controls.Add(Me.chkFlagShowBackCurvesSecondary)
        Me.Controls.Add(Me.lstSensor_CameraAdaptors)
        Me.Controls.Add(Me.chkOverrideSensorData)
        Me.Controls.Add(Me.chkFlagShowBackCurvesPrimary)
        Me.Controls.Add(Me.lblLenses_currItems)
        Me.Controls.Add(Me.chkFlagShowScaleButtons)
        Me.Controls.Add(Me.tabLayPnlKeyParams)
        Me.Controls.Add(Me.picSysRes)
        Me.Controls.Add(Me.tabLayPnlFooter)
        Me.hlpProv.SetHelpKeyword(Me, "standardlensetupbasic.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MinimumSize = New System.Drawing.Size(850, 770)
        Me.Name = "frmBasicSetup"
        Me.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "SETUP Specifications from basic considerations"
        Me.tabLayPnlFooter.ResumeLayout(False)
        Me.tabLayPnlFooter.PerformLayout()
        Me.tabLayPnlButtonsUndo.ResumeLayout(False)
        CType(Me.picLogoMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLayPnlButtons.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tabLayPnlKeyParams.ResumeLayout(False)
        Me.tabLayPnlKeyParams.PerformLayout()
        Me.tabLayPnlKeyParamsSensor.ResumeLayout(False)
        Me.tabLayPnlKeyParamsSensor.PerformLayout()
        CType(Me.picSysRes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabLayPnlFooter As System.Windows.Forms.TableLayoutPanel
    Public WithEvents picLogoMain As System.Windows.Forms.PictureBox
    Friend WithEvents tabLayPnlButtons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comOK As System.Windows.Forms.Button
    Friend WithEvents comCancel As System.Windows.Forms.Button
    Friend WithEvents lblKeyParams As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbKeyParamCombo As System.Windows.Forms.ComboBox
    Friend WithEvents lblKeyParamDimObj As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamDimSensor As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamResObj As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamResSensor As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamSectDim As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamSectDist As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamSectRes As System.Windows.Forms.Label
    Friend WithEvents txtKeyParam_DimObj As System.Windows.Forms.TextBox
    Friend WithEvents cmbResCnvFactor As System.Windows.Forms.ComboBox
    Friend WithEvents txtKeyParam_DimSensor As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyParam_ResObj As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyParam_ResSensor As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyParam_DistFWD As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyParam_DistEFL As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamDistFWD As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamDistEFL As System.Windows.Forms.Label
    Friend WithEvents tabLayPnlKeyParams As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSysRes As System.Windows.Forms.Label
    Friend WithEvents lstSysRes As System.Windows.Forms.ListBox
    Friend WithEvents picSysRes As System.Windows.Forms.PictureBox
    Friend WithEvents lblKeyParamSensors As System.Windows.Forms.Label
    Friend WithEvents chkKeyParamSensorLineScan As System.Windows.Forms.CheckBox
    Friend WithEvents lstKeyParamObjSizeDim As System.Windows.Forms.ListBox
    Friend WithEvents tabLayPnlKeyParamsSensor As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblKeyParamObjSizeDim As System.Windows.Forms.Label
    Friend WithEvents chkFlagShowScaleButtons As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlagShowBackCurvesPrimary As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlagShowBackCurvesSecondary As System.Windows.Forms.CheckBox
    Friend WithEvents tabLayPnlButtonsUndo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents comUndo As System.Windows.Forms.Button
    Friend WithEvents comRedo As System.Windows.Forms.Button
    Friend WithEvents chkOverrideSensorData As System.Windows.Forms.CheckBox
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents comKeyParam_DimSensor_Reset As System.Windows.Forms.Button
    Friend WithEvents comKeyParam_DimObject_Reset As System.Windows.Forms.Button
    Friend WithEvents comKeyParam_DimFWDReset As System.Windows.Forms.Button
    Friend WithEvents lblKeyParamResObj_value As System.Windows.Forms.Label
    Friend WithEvents lblKeyParamResSensor_value As System.Windows.Forms.Label
    Friend WithEvents chkFlagShowCameraSensors As System.Windows.Forms.CheckBox
    Friend WithEvents lstSensor_CameraAdaptors As System.Windows.Forms.ListBox
    Friend WithEvents lblLenses_currItems As System.Windows.Forms.Label
    Friend WithEvents contextMenuStripSensors As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmbSensor_CameraAdaptors As System.Windows.Forms.ComboBox
    Friend WithEvents chkFlagShowLenses As System.Windows.Forms.CheckBox
    Friend WithEvents lstLenses As System.Windows.Forms.ListBox
    Friend WithEvents comPrint As System.Windows.Forms.Button
    Friend WithEvents prnPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents dlgPrintDialog As System.Windows.Forms.PrintDialog
End Class
