''' <summary>
''' Keeps LogViewer1 synced with SourceLogViewer while the form is shown, both when it appears and
''' on each timer tick, and hides rather than closes on Escape or a user close so the form can be
''' shown again.
''' </summary>
Public Class LogViewerForm
    Public Property SourceLogViewer As TreeDesigner.UserControls.LogViewerControl

    Protected Sub SyncData()
        ' Any exception from the sync is discarded, including one caused by an unset
        ' SourceLogViewer, so a timer tick never raises.
        Try
            SourceLogViewer.SyncWith(LogViewer1)
        Catch
        End Try
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        ' The timer runs only while the form is visible, so a hidden form does no periodic
        ' syncing.
        timerSync.Enabled = Me.Visible
        SyncData()
        MyBase.OnVisibleChanged(e)
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            Hide()
            e.Handled = True
        Else
            MyBase.OnKeyDown(e)
        End If
    End Sub

    Private Sub LogViewerForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only user-initiated closes become a hide; other reasons, such as application exit, still
        ' close the form.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Private Sub timerSync_Tick(sender As Object, e As EventArgs) Handles timerSync.Tick
        SyncData()
    End Sub
End Class
