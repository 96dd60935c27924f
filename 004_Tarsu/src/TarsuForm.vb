''' <summary>
''' On load, gives every form whose exact type is not frmLogin the standard interface through
''' InterfaceChanger, and ignores any exception that raises.
''' </summary>
Public Class TarsuForm

    Private Sub TarsuForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Select Case Me.GetType
                Case GetType(frmLogin)

                    Return

                Case Else
                    InterfaceChanger.SetInterface(Me, InterfaceChanger.FormTypes.Standard)
            End Select

        Catch ex As Exception

        End Try
    End Sub
End Class
