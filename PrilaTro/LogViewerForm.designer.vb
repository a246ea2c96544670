<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogViewerForm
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
        Me.LogViewer1 = New PrilaTro.TreeDesigner.UserControls.LogViewerControl()
        Me.timerSync = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LogViewer1
        '
        Me.LogViewer1.BackColor = System.Drawing.SystemColors.Window
        Me.LogViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogViewer1.Location = New System.Drawing.Point(1, 0)
        Me.LogViewer1.Name = "LogViewer1"
        Me.LogViewer1.Size = New System.Drawing.Size(596, 435)
        Me.LogViewer1.TabIndex = 31
        '
        'timerSync
        '
        Me.timerSync.Enabled = True
        '
        'LogViewerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(598, 435)
        Me.Controls.Add(Me.LogViewer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LogViewerForm"
        Me.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Log"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LogViewer1 As TreeDesigner.UserControls.LogViewerControl
    Friend WithEvents timerSync As System.Windows.Forms.Timer
End Class
