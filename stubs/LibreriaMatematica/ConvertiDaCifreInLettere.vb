' Stand-in for the outside library LibreriaMatematica, which cannot be had: only the members that
' SaltiLinea calls, written from its callers. It writes whole numbers in Italian words.
Public Module ConvertiDaCifreInLettere
    Public Enum EnumFormatoNumeroInLettere
        MaschileSingolare = 0
        FemminileSingolare = 1
    End Enum

    Private ReadOnly Unita() As String = {"zero", "uno", "due", "tre", "quattro", "cinque", "sei", "sette", "otto", "nove", "dieci",
        "undici", "dodici", "tredici", "quattordici", "quindici", "sedici", "diciassette", "diciotto", "diciannove"}
    Private ReadOnly Decine() As String = {"", "", "venti", "trenta", "quaranta", "cinquanta", "sessanta", "settanta", "ottanta", "novanta"}

    ''' <summary>
    ''' Writes the whole part of Numero in words: 21 gives ventuno (ventuna in the feminine), 23
    ''' ventitré, 180 centottanta, 2000 duemila.
    ''' </summary>
    Public Function NumeroInLettere(ByVal Numero As Decimal, ByVal Formato As EnumFormatoNumeroInLettere) As String
        Dim Valore As Long = CLng(Math.Truncate(Numero))
        Dim Testo As String = Lettere(Valore)
        ' A final tre takes the accent once it ends a longer number: ventitré, centotré.
        If Valore > 3 AndAlso Testo.EndsWith("tre") Then Testo = Testo.Substring(0, Testo.Length - 1) & "é"
        If Formato = EnumFormatoNumeroInLettere.FemminileSingolare AndAlso Testo.EndsWith("uno") Then
            Testo = Testo.Substring(0, Testo.Length - 1) & "a"
        End If
        Return Testo
    End Function

    Private Function Lettere(ByVal Valore As Long) As String
        If Valore < 20 Then Return Unita(CInt(Valore))
        If Valore < 100 Then
            Dim Decina As String = Decine(CInt(Valore \ 10))
            If Valore Mod 10 = 0 Then Return Decina
            ' The vowel of the tens drops before uno and otto: ventuno, ventotto.
            If Valore Mod 10 = 1 OrElse Valore Mod 10 = 8 Then Decina = Decina.Substring(0, Decina.Length - 1)
            Return Decina & Unita(CInt(Valore Mod 10))
        End If
        If Valore < 1000 Then
            Dim Centinaia As String = If(Valore \ 100 = 1, "cento", Unita(CInt(Valore \ 100)) & "cento")
            If Valore Mod 100 = 0 Then Return Centinaia
            Dim Resto As String = Lettere(Valore Mod 100)
            ' cento loses its o before otto and ottanta: centotto, centottanta.
            If Resto.StartsWith("o") Then Centinaia = Centinaia.Substring(0, Centinaia.Length - 1)
            Return Centinaia & Resto
        End If
        If Valore < 1000000 Then
            Dim Migliaia As String = If(Valore \ 1000 = 1, "mille", Lettere(Valore \ 1000) & "mila")
            Return If(Valore Mod 1000 = 0, Migliaia, Migliaia & Lettere(Valore Mod 1000))
        End If
        Dim Milioni As String = If(Valore \ 1000000 = 1, "un milione", Lettere(Valore \ 1000000) & " milioni")
        Return If(Valore Mod 1000000 = 0, Milioni, Milioni & " " & Lettere(Valore Mod 1000000))
    End Function
End Module
