''' <summary>
''' Connector Manager, opened as a dialog from frInitialize. No caller shows what it manages,
''' so it holds only its Close button.
''' </summary>
Public Class frManager

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

End Class
