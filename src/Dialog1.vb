Friend Class Dialog1
    Private Sub Dialog1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call EndApp()
    End Sub

    Private Sub Dialog1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Mono's ShowDialog disables every open form, this one too once it has been shown.
        If Me.Visible And Me.Modal Then Me.Enabled = True
    End Sub

    Private Sub Form_Initialize_Renamed()
        InitCommonControls()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call EndApp()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.ShowDialog()
        Call GetAcAppByPath(OpenFileDialog1.FileName)
    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Long
        ' End below stops the whole process once every row is handled.
        For i = 0 To CheckedListBox1.Items.Count - 1

            If CheckedListBox1.GetItemCheckState(i) = System.Windows.Forms.CheckState.Checked Then
                Call Main1(i)
            Else

                ' Unticked rows close their instance, so row i and iAppEs(i) must name the
                ' same version.
                iAppEs(i).Quit()

            End If
        Next
        End
    End Sub
End Class
