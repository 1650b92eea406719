Public Class frmOptions
    Private mbDuringLoad As Boolean = False
    Private mbUpdate As Boolean = False
    Private mcCMD As New CCommonDialog
    Private mszPathINI As String                'default path/filename for INI file
    Private mszPath3DDownload As String         'path for STEP file download    
    Private mszPathCameraData As String         'path for Camera data.csv files
    Public Function Display(ByRef szPathINI As String, ByRef szPath3DDownload As String, ByRef szPathCameraData As String) As Boolean
        ' The arguments are copied into fields so that browsing and Defaults change nothing for
        ' the caller until OK is clicked.
        mbDuringLoad = True
        '// assign pointers
        mszPathINI = szPathINI
        mszPath3DDownload = szPath3DDownload
        mszPathCameraData = szPathCameraData
        '// open form
        Me.ShowDialog()
        '// pass back changes
        If mbUpdate = True Then
            ' The ByRef arguments are written back only in this case, so on Cancel the caller
            ' keeps its own values.
            szPathINI = mszPathINI
            szPath3DDownload = mszPath3DDownload
            szPathCameraData = mszPathCameraData
        End If
        ' The result is the mbUpdate flag, which only the OK handler sets True; the ShowDialog
        ' result is not used.
        Display = mbUpdate
    End Function
    Private Sub defaultPath()
        ' Only the 3D download path gets a fallback, CSApplication.Path, when it is empty; the INI
        ' and camera paths are shown as passed, even if empty.
        Dim csa As New CSApplication
        '// [default path]
        If mszPath3DDownload = "" Then mszPath3DDownload = csa.Path
    End Sub
    Private Sub displayPathFolderINI()
        With lblPathINI
            .Text = mszPathINI
            .BorderStyle = BorderStyle.None
        End With
    End Sub
    Private Sub displayPathFolder3DFiles()
        With lblPath3DDownload
            .Text = mszPath3DDownload
            .BorderStyle = BorderStyle.None
        End With
    End Sub
    Private Sub displayPathFolderCameraData()
        With lblPathCamera
            .Text = mszPathCameraData
            .BorderStyle = BorderStyle.None
        End With
    End Sub
    '*************************************************
    '*      F O R M   C O N T R O L   C O D E        *
    '*************************************************
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOK.Click
        mbUpdate = True
        '// hide form
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        mbUpdate = False
        '// hide form
        Me.Close()
    End Sub

    Private Sub frmOptions_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' This runs on every close, OK or Cancel, so the window position is saved either way.
        Dim cs As New CSApplication
        '// save form position
        cs.FormPosnSave(Me, False, 0)
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fl As New CSApplication
        '// load defaults
        Me.Icon = frmMain.Icon
        '// make sure paths are non-null
        Call defaultPath()
        '// display path folder for INI file
        Call displayPathFolderINI()
        '// display path folder for 3D file downloads
        Call displayPathFolder3DFiles()
        '// display path folder for camera.csv files
        Call displayPathFolderCameraData()
        '// set path for file open 
        With mcCMD
            ' This runs in Load, before the form is shown, so mcCMD is set up before any browse
            ' button can be clicked.
            .SetDialogFileOpen(dlgFileOpen)
        End With
        '// form load completed
        mbDuringLoad = False
    End Sub
    ''' <summary>
    ''' The label is refreshed only when FileReadForFolderOnly returns True.
    ''' </summary>
    Private Sub comPathINI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPathINI.Click
        Dim szInputPrev As String
        szInputPrev = mszPathINI
        '// get path and filename
        If mcCMD.FileReadForFolderOnly(mszPathINI) = True Then
            '// display path folder for INI file
            Call displayPathFolderINI()
        End If
    End Sub

    Private Sub comPath3DDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPath3DDownload.Click
        Dim szInputPrev As String
        szInputPrev = mszPath3DDownload
        '// get path and filename
        If mcCMD.FileReadForFolderOnly(mszPath3DDownload) = True Then
            '// display path folder for 3D file downloads
            Call displayPathFolder3DFiles()
        End If
    End Sub
    Private Sub comPathCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPathCamera.Click
        Dim szInputPrev As String
        szInputPrev = mszPathCameraData
        '// get path and filename
        If mcCMD.FileReadForFolderOnly(mszPathCameraData) = True Then
            '// display path folder for camera.csv files
            Call displayPathFolderCameraData()
        End If
    End Sub
    ''' <summary>
    ''' All three paths are reset here, but the caller only gets them if OK is clicked afterwards.
    ''' </summary>
    Private Sub comDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comDefault.Click
        '// ini file path set to default
        mszPathINI = INICode.INIFilePathDefault
        Call displayPathFolderINI()
        '// 3D file path set to default
        mszPath3DDownload = Models3DMultiple.Model3DFilePathLocalDefault
        Call displayPathFolder3DFiles()
        '// camera data file path set to default
        mszPathCameraData = CameraData.CameraFilePathCSVsDefault
        Call displayPathFolderCameraData()
    End Sub
End Class
