''' <summary>
''' Lets the user edit text in txtZoom and write it back to OldTextBox. Update copies txtZoom's text
''' into OldTextBox and then closes; Cancel closes without copying, so OldTextBox keeps its old
''' text. On load the form runs subGetLocaleLabel and then subGetPosition, and closing by either
''' button runs subSavePosition.
''' </summary>
Public Class frZoom

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        OldTextBox.Text = txtZoom.Text
        Me.Close()
    End Sub


    Private Sub frZoom_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frZoom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        subGetLocaleLabel(Me)

        subGetPosition(Me)
    End Sub
End Class
