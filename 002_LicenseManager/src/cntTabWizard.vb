''' <summary>
''' Marks Ctrl+Tab, Ctrl+PageDown and Ctrl+PageUp key presses as handled, so these three
''' tab-switching combinations are stopped here rather than handled further.
''' </summary>
Public Class cntTabWizard

    Protected Overrides Sub OnKeyDown(ByVal ke As KeyEventArgs)

        If ke.KeyCode = Keys.Tab AndAlso ((ke.KeyData And Keys.Control) = Keys.Control) Then
            ke.Handled = True
        End If

        If ke.KeyCode = Keys.Next AndAlso ((ke.KeyData And Keys.Control) = Keys.Control) Then
            ke.Handled = True
        End If

        If ke.KeyCode = Keys.Prior AndAlso ((ke.KeyData And Keys.Control) = Keys.Control) Then
            ke.Handled = True
        End If

    End Sub

End Class
