Imports System.ComponentModel

''' <summary>
''' Modal progress of an operation run by Worker. The caller starts the worker, shows this form and
''' sets DialogResult (OK, Cancel or Abort with ErrorMessage) when the worker completes. Cancel
''' only asks the worker to stop.
''' </summary>
Public Class ProgressForm
    Public Property Worker As BackgroundWorker
    Public Property ErrorMessage As String = ""

    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal value As String)
            lblCaption.Text = value
        End Set
    End Property

    Public Property Progress As Integer
        Get
            Return progBar.Value
        End Get
        Set(ByVal value As Integer)
            progBar.Value = Math.Max(0, Math.Min(100, value))
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        If Worker IsNot Nothing AndAlso Worker.IsBusy Then Worker.CancelAsync()
    End Sub
End Class
