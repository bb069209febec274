''' <summary>
''' Builds the next number for a document type: NumerDokumentu loads the type through cTypDok,
''' raises its counter by one and fills Nazwa by expanding the type's format with the date.
''' ZapiszNumer must come after NumerDokumentu, since it uses the TypDok and m_Id set there.
''' </summary>
Class cNumeracja

Private mNr As Long
Private mNazwa As String
Private mBaza As cBaza
Private MTyp As String
Private TypDok As cTypDok
Private m_Id As Long
Public Sub New(ByVal baza As cBaza)
  mBaza = baza
End Sub

ReadOnly Property Nr() As Long
   Get
       Return mNr
   End Get
End Property
ReadOnly Property Nazwa() As String
   Get
      Return mNazwa
   End Get
  End Property

Public Sub NumerDokumentu(ByVal Typ As Long, ByVal dat As Date)
   TypDok = New cTypDok(mBaza)
   TypDok.CzyJest(Typ)
   m_Id = TypDok.Id
   mNr = TypDok.Nr
   mNr = mNr + 1
   TypDok.Nr = mNr
   
Dim ch As String
Dim Typ1 As String
Dim nr_formatu As String

  nr_formatu = TypDok.Format
  
  
  mNazwa = ""

 Dim i As Long
  Dim j As Integer
  j = 0
  ' A "#" and the letter after it become a value, and other characters are copied. For example,
  ' "FV#N" with stored counter 6 gives "FV0007". An unknown letter after "#" is copied without the
  ' "#".
  For i = 1 To Len(nr_formatu)
     ch = Mid(nr_formatu, i, 1)
     If ch = "#" Then
        i = i + 1
        ch = Mid(nr_formatu, i, 1)
        Select Case ch
           Case "n"
              ch = CStr(mNr)
              j = 1
           Case "N"
              ch = Format(mNr, "0000")
              j = 2
           Case "r"
              ch = Mid(CStr(Year(dat)), 3)
           Case "R"
              ch = CStr(Year(dat))
           Case "m"
              ch = CStr(Month(dat))
           Case "M"
              ch = Format(Month(dat), "00")
        End Select
     End If
     mNazwa = mNazwa & ch
  Next
  'nie wybrano sposobu numerowania - numer tylko dokumentu
  If j = 0 Then
     mNazwa = mNazwa & mNr
  End If
  
End Sub

Public Sub ZapiszNumer()
 TypDok.KolejnyNumer(m_Id)
End Sub
End Class
