' Stand-in for the OpenOffice automation of the outside library LibIvana, which cannot be had: only
' the members that SaltiLinea calls, written from its callers. It writes the document as a flat
' OpenDocument text and hands it to LibreOffice's soffice program through its command line.
Public Class clsOO_Testo
    Private Shared ReadOnly Paragrafi As New List(Of String)
    ''' <summary>The index in Paragrafi where the next paragraph goes.</summary>
    Private Shared Cursore As Integer = 0

    Public Shared Function ControllaPresenzaOpenOffice() As Boolean
        Return TrovaSoffice() <> ""
    End Function

    Private Shared Function TrovaSoffice() As String
        For Each Cartella As String In (Environment.GetEnvironmentVariable("PATH") & "").Split(IO.Path.PathSeparator)
            For Each Nome As String In {"soffice", "soffice.exe"}
                If Cartella <> "" AndAlso IO.File.Exists(IO.Path.Combine(Cartella, Nome)) Then Return IO.Path.Combine(Cartella, Nome)
            Next
        Next
        Return ""
    End Function

    ''' <summary>
    ''' A new visible document. No call says that the writing is over, so it opens in Writer once the
    ''' caller's code has returned and the application is idle.
    ''' </summary>
    Public Shared Sub CreaNuovoDocumento()
        CreaDocumentoNascosto()
        AddHandler Application.Idle, AddressOf ApriInWriter
    End Sub

    Public Shared Sub CreaDocumentoNascosto()
        Paragrafi.Clear()
        Cursore = 0
    End Sub

    Public Shared Sub InserisciData()
        ScriviTesto(Date.Today.ToLongDateString, 0)
    End Sub

    Public Shared Sub InserisciTitolo(ByVal Titolo As String)
        Inserisci("<text:h text:style-name=""Titolo"" text:outline-level=""1"">" & InXml(Titolo) & "</text:h>")
    End Sub

    Public Shared Sub ScriviTesto(ByVal Testo As String, ByVal n As Integer)
        Inserisci("<text:p>" & InXml(Testo) & "</text:p>")
    End Sub

    Public Shared Sub Crea_OggCursoreTesto()
        Cursore = 0
    End Sub

    Public Shared Sub CursoreInFondo()
        Cursore = Paragrafi.Count
    End Sub

    ''' <summary>
    ''' Saves the document as a PDF in the user's Documents folder, under a name with the date and
    ''' time, through a LibreOffice profile of its own so that an open LibreOffice does not take the
    ''' request.
    ''' </summary>
    Public Shared Sub SalvaPDF()
        Dim Profilo As String = IO.Path.Combine(IO.Path.GetTempPath, "SaltiLinea-LibreOffice")
        Dim Documento As String = ScriviDocumento()
        Dim Avvio As New ProcessStartInfo(TrovaSoffice())
        Avvio.Arguments = "-env:UserInstallation=" & New Uri(Profilo).AbsoluteUri & " --headless --convert-to pdf --outdir """ &
            Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & """ """ & Documento & """"
        Avvio.UseShellExecute = False
        Process.Start(Avvio).WaitForExit()
        IO.Directory.Delete(IO.Path.GetDirectoryName(Documento), True)
    End Sub

    Public Shared Sub ChiudiDocumento()
        CreaDocumentoNascosto()
    End Sub

    Private Shared Sub ApriInWriter(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Application.Idle, AddressOf ApriInWriter
        Process.Start(TrovaSoffice(), "--writer """ & ScriviDocumento() & """")
    End Sub

    Private Shared Sub Inserisci(ByVal Paragrafo As String)
        Paragrafi.Insert(Cursore, Paragrafo)
        Cursore += 1
    End Sub

    ''' <summary>Escapes the text for XML and keeps its runs of spaces.</summary>
    Private Shared Function InXml(ByVal Testo As String) As String
        Return Text.RegularExpressions.Regex.Replace(Security.SecurityElement.Escape(Testo), "  +",
            Function(m) " <text:s text:c=""" & (m.Length - 1) & """/>")
    End Function

    ''' <summary>Writes the document to a new temporary folder and returns the file's path.</summary>
    Private Shared Function ScriviDocumento() As String
        Dim Cartella As String = IO.Path.Combine(IO.Path.GetTempPath, "SaltiLinea-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Cartella)
        Dim Percorso As String = IO.Path.Combine(Cartella, "Scheda " & Now.ToString("yyyy-MM-dd HH.mm.ss") & ".fodt")
        IO.File.WriteAllText(Percorso, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf &
            "<office:document xmlns:office=""urn:oasis:names:tc:opendocument:xmlns:office:1.0"" xmlns:text=""urn:oasis:names:tc:opendocument:xmlns:text:1.0"" " &
            "xmlns:style=""urn:oasis:names:tc:opendocument:xmlns:style:1.0"" xmlns:fo=""urn:oasis:names:tc:opendocument:xmlns:xsl-fo-compatible:1.0"" " &
            "office:version=""1.2"" office:mimetype=""application/vnd.oasis.opendocument.text""><office:automatic-styles>" &
            "<style:style style:name=""Titolo"" style:family=""paragraph""><style:text-properties fo:font-size=""18pt"" fo:font-weight=""bold""/></style:style>" &
            "</office:automatic-styles><office:body><office:text>" & vbLf &
            String.Join(vbLf, Paragrafi) & vbLf & "</office:text></office:body></office:document>" & vbLf, Text.Encoding.UTF8)
        Return Percorso
    End Function
End Class
