''' <summary>
''' The waiting window that frmMain shows, owned by it, while the devices are enumerated.
''' </summary>
Public Class frmInitializing

    Private Sub frmInitializing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToParent()
    End Sub

End Class
