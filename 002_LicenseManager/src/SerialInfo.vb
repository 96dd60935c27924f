''' <summary>
''' Holds the fields decoded from a serial. Serial is the Base64 form of UTF-8 text
''' "ids||nome||cognome||comune||mail". Decripta splits that text into the properties, while Cripta
''' only Base64-encodes a string.
''' </summary>
Public Class SerialInfo


#Region " Proprieta "

    Public Property ProductIDs() As New List(Of String)
    Public Property Cognome() As String
    Public Property Nome() As String
    Public Property Comune() As String
    Public Property Mail() As String
    Public Property Serial() As String

    Public ErroreMsg As String

#End Region

#Region " Serial from code "

    Private Const DELIMITATORE As String = "||"
#End Region

#Region " Funzioni di conversione "

    Public Function Cripta(ByVal str As String) As String
        Dim bytesInput() As Byte = System.Text.Encoding.UTF8.GetBytes(str)
        Dim OutString As String = System.Convert.ToBase64String(bytesInput)
        Return OutString
    End Function
    Public Sub Decripta()
        Dim str As String
        Dim arr() As String

        Try
            str = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(Me.Serial))
            arr = Split(str, DELIMITATORE)

            ' Exactly five parts are required, so any extra or missing "||" rejects the serial.
            If arr.Length <> 5 Then Throw New Exception("Seriale non accettabile")

            'Inserisco le proprietà
            With Me
                .ProductIDs = arr(0).Split(",").ToList
                ' A serial listing more than one product ID sets AccertaTU to 1 in the
                ' configuration before the other fields are assigned.
                If .ProductIDs.Count > 1 Then ProductConfiguration.Current.SaveConfiguration("AccertaTU", 1)
                .Nome = arr(1)
                .Cognome = arr(2)
                .Comune = arr(3)
                .Mail = arr(4)
            End With

        Catch ex As Exception
            ' Every failure, including invalid Base64, is rethrown with the same message, and
            ' ProductIDs may already have been replaced by then.
            Throw New Exception("Seriale non accettabile")
        End Try
    End Sub

#End Region

End Class
