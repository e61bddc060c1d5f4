''' <summary>
''' Hides itself, shows Dialog1f while GetAcApp runs, then hides Dialog1f's progress bar and reopens
''' Dialog1f as a modal dialog.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Hide()
        With Dialog1f
            .Show()
            GetAcApp()
            .Hide()
            .ProgressBar1.Visible = False
            .ShowDialog()
        End With
    End Sub

End Class
