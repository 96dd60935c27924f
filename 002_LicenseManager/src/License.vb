Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Windows.Forms

''' <summary>
''' License keeps shared state that frmMailSeriale also reads and writes, so CurrentProductInfo must
''' be set, as Validate does first, before CheckIfExists, LoadSerialInfo or the activation form run.
''' </summary>
Public Class License
    Public Shared Property CurrentProductInfo As ProductInfo
    Public Shared Property CurrentSerialInfo As SerialInfo = New SerialInfo()

    Public Enum BundleType
        Gedat = 0
        GedatEnterprise = 1
        AccertaTu = 2
    End Enum

    Public Shared Function Validate(ByVal productID As Integer) As Boolean
        CurrentProductInfo = ProductSettings.Current.GetProductInfo(productID)

        ' Each pass opens the activation form until the registry holds a serial for this product;
        ' a confirmed form has already saved it through SaveSerial, and Cancel ends validation
        ' with False.
        While Not CheckIfExists()
            Using nuovoForm As New frmMailSeriale()
            If nuovoForm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Return False
            End If
            End Using
        End While

        ' A stored serial that throws while decoding or lacks this product's ID leads to a Yes/No
        ' prompt with the support contacts; Yes reopens the form, while No or a cancelled form
        ' returns False.
        While Not LoadSerialInfo()
            If MessageBox.Show("Seriale non valido, reinserire le informazioni sulla licenza?" & vbCrLf & vbCrLf & "ASSISTENZA " & ProductSettings.Current.AssistenzaNome.ToUpper & vbCrLf & "Telefono:  " & ProductSettings.Current.AssistenzaTelefono & vbCrLf & "Mail:      " & ProductSettings.Current.AssistenzaMail, "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                Using nuovoForm As New frmMailSeriale()
                If nuovoForm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
                End Using
            Else
                Return False
            End If
        End While

        Return True
    End Function

    Public Shared Sub SaveSerial()
        Dim key As RegistryKey

        ' The same serial is written under the config path of every product ID the serial lists,
        ' so CheckIfExists later finds it for each of those products.
        For Each s As String In CurrentSerialInfo.ProductIDs
            key = Registry.CurrentUser.CreateSubKey(ProductSettings.Current.GetProductInfo(s).PathConfig)
            key.SetValue("Seriale", CurrentSerialInfo.Serial)
        Next
    End Sub

    Public Shared Function CheckIfExists() As Boolean
        Dim key = Registry.CurrentUser.OpenSubKey(CurrentProductInfo.PathConfig)

        ' A missing key or a missing value both mean no serial is stored; otherwise the value is
        ' copied into CurrentSerialInfo for LoadSerialInfo to decode.
        If key Is Nothing OrElse key.GetValue("Seriale") Is Nothing Then
            Return False
        End If

        CurrentSerialInfo.Serial = key.GetValue("Seriale").ToString()

        Return True
    End Function

    Public Shared Function LoadSerialInfo() As Boolean
        ' Any exception from decoding is reported as False instead of propagating, so Validate
        ' treats it like a wrong product and prompts again.
        Try
            CurrentSerialInfo.Decripta()
            If Not CurrentSerialInfo.ProductIDs.Contains(CurrentProductInfo.ProductID.ToString()) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function GetLicenseType() As BundleType
        ' The flags are read from the Gedat product's path whatever the current product is, and
        ' CreateSubKey creates that key if absent. Enterprise is tested first, so with both flags
        ' set to "1" the result is GedatEnterprise; with neither, Gedat.
        Dim k = Registry.CurrentUser.CreateSubKey(ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.Gedat).PathConfig)

        If k.GetValue("GEDATEnterprise") IsNot Nothing AndAlso k.GetValue("GEDATEnterprise") = "1" Then
            Return BundleType.GedatEnterprise
        End If

        If k.GetValue("AccertaTU") IsNot Nothing AndAlso k.GetValue("AccertaTU") = "1" Then
            Return BundleType.AccertaTu
        End If

        Return BundleType.Gedat
    End Function
End Class
