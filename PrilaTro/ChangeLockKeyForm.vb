''' <summary>
''' Asks for a new configuration lock key; the same box and checks as ObtainLockKeyForm.
''' </summary>
Public Class ChangeLockKeyForm
    Inherits ObtainLockKeyForm

    Public Sub New()
        Text = "Set Lock Key"
        lblKey.Text = "Enter the new configuration lock key:"
    End Sub

    Public ReadOnly Property LockKey As Integer
        Get
            Return UnlockKey.Value
        End Get
    End Property
End Class
