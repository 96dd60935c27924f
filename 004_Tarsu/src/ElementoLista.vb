Option Explicit On
Option Strict On

Public Class ElementoLista

   Public Sub New()

   End Sub

   Public Sub New(ByVal testo As String, ByVal valore As String)
      Me.Testo = testo
      Me.Valore = valore
   End Sub

   Private mTesto, mValore, mValore2 As String

   Public Property Testo() As String
      Get
         Return mTesto
      End Get
      Set(ByVal value As String)
         mTesto = value
      End Set
   End Property

   Public Property Valore() As String
      Get
         Return mValore
      End Get
      Set(ByVal value As String)
         mValore = value
      End Set
   End Property

   ''' <summary>
   ''' La proprietà Valore 2 è utilizzata in vario modo e con significati differenti in base al modulo che la implementa
   ''' per esempio viene utilizzato come filtro per il file di ricerca dei calcoli:
   '''   1  -  Tributo
   ''' </summary>
   Public Property Valore2() As String
      Get
         Return mValore2
      End Get
      Set(ByVal value As String)
         mValore2 = value
      End Set
   End Property

   Public Overrides Function ToString() As String
      Return Testo
   End Function
End Class
