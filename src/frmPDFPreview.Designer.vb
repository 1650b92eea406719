<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPDFPreview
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
        Me.browserPDFPreview = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'browserPDFPreview
        '
        Me.browserPDFPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.browserPDFPreview.Location = New System.Drawing.Point(10, 10)
        Me.browserPDFPreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserPDFPreview.Name = "browserPDFPreview"
        Me.browserPDFPreview.Size = New System.Drawing.Size(491, 432)
        Me.browserPDFPreview.TabIndex = 0
        '
        'frmPDFPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 452)
        Me.Controls.Add(Me.browserPDFPreview)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPDFPreview"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents browserPDFPreview As System.Windows.Forms.WebBrowser
End Class
