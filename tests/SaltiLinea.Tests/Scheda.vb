Imports System.Text.RegularExpressions

''' <summary>
''' The sheet of completed exercises as FormEs01's menu makes it, read back as plain text with its
''' runs of spaces made one.
''' </summary>
Public Module Scheda
    Public Function Spazi(ByVal Testo As String) As String
        Return Regex.Replace(Testo, "\s+", " ").Trim
    End Function

    ''' <summary>
    ''' "Apri foglio OpenOffice", with a soffice of the test's own first on the PATH, which keeps
    ''' the document that it is asked to open.
    ''' </summary>
    Public Function Apri(ByVal Es As FormEs01) As String
        Dim Cartella As String = IO.Path.Combine(IO.Path.GetTempPath, "SaltiLinea.Tests-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Cartella)
        Dim Aperto As String = IO.Path.Combine(Cartella, "aperto.fodt")
        IO.File.WriteAllText(IO.Path.Combine(Cartella, "soffice"), "#!/bin/sh" & vbLf & "for a; do f=""$a""; done; cp ""$f"" """ & Aperto & """" & vbLf)
        Process.Start("chmod", "+x """ & IO.Path.Combine(Cartella, "soffice") & """").WaitForExit()
        Dim Path As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Cartella & IO.Path.PathSeparator & Path)
        Try
            Es.ApriFoglioOpenOfficeToolStripMenuItem.PerformClick()
            Application.RaiseIdle(EventArgs.Empty)
            Dim Fine As Date = Now.AddSeconds(30)
            Do Until IO.File.Exists(Aperto) OrElse Now > Fine
                Threading.Thread.Sleep(50)
            Loop
            Threading.Thread.Sleep(200)
        Finally
            Environment.SetEnvironmentVariable("PATH", Path)
        End Try
        Return Spazi(Net.WebUtility.HtmlDecode(Regex.Replace(IO.File.ReadAllText(Aperto), "<[^>]*>", " ")))
    End Function

    ''' <summary>"Salva PDF" through LibreOffice, and the PDF's text through pdftotext.</summary>
    Public Function SalvaPdf(ByVal Es As FormEs01) As String
        Dim Documenti As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Dim Prima As String() = IO.Directory.GetFiles(Documenti, "*.pdf")
        Es.SalvaPDFToolStripMenuItem.PerformClick()
        Dim Pdf As String = IO.Directory.GetFiles(Documenti, "*.pdf").Except(Prima).Single
        Try
            Dim Avvio As New ProcessStartInfo("pdftotext", """" & Pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Avvio.StandardOutputEncoding = Text.Encoding.UTF8
            Using Lettura As Process = Process.Start(Avvio)
                Return Spazi(Lettura.StandardOutput.ReadToEnd)
            End Using
        Finally
            IO.File.Delete(Pdf)
        End Try
    End Function
End Module
