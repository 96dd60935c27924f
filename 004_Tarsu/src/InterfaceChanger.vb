' Colours a form's background by the licensed bundle that GetLicenseType reports. SetInterface
' runs the colouring through form.Invoke, so the property is set on the form's UI thread; this
' requires the form's handle to exist.
Imports LicenseManager.License

Public Class InterfaceChanger

    Public Enum FormTypes
        Standard
    End Enum

    Private Const AccertaTuBackColor As String = "#ffffff"
    Private Const GallarexEnterpriseBackColor As String = "#daffdb"
    Private Const GallarexBackColor As String = "#fffdda"

    Public Shared Sub SetInterface(ByVal form As Form, type As FormTypes)
        Select Case type
            Case FormTypes.Standard
                form.Invoke(New MethodInvoker(Sub()
                                                  SetStandardInterface(form)
                                              End Sub))
        End Select
    End Sub

    Private Shared Sub SetStandardInterface(ByVal form As Form)
        ' Any bundle not matched by the two checks falls through to the last colour.
        If GetLicenseType() = BundleType.AccertaTu Then
            form.BackColor = ColorTranslator.FromHtml(AccertaTuBackColor)
        ElseIf GetLicenseType() = BundleType.GedatEnterprise Then
            form.BackColor = ColorTranslator.FromHtml(GallarexEnterpriseBackColor)
        Else
            form.BackColor = ColorTranslator.FromHtml(GallarexBackColor)
        End If
    End Sub

End Class
