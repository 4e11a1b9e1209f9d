''' <summary>
''' What reached the printer: CUPS turns each print job into a PDF in ~/PDF (printer-driver-cups-pdf
''' as the default printer), read back as text with pdftotext.
''' </summary>
Public Module Printed

    Private ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    ''' <summary>The PDF files there now, to tell the new ones later.</summary>
    Public Function Before() As HashSet(Of String)
        If Not Directory.Exists(PdfFolder) Then Return New HashSet(Of String)
        Return New HashSet(Of String)(Directory.GetFiles(PdfFolder, "*.pdf"))
    End Function

    ''' <summary>Waits for the print jobs sent since Before to land, and gives their text in order.</summary>
    Public Function Since(ByVal earlier As HashSet(Of String), ByVal jobs As Integer) As String()
        Dim found As New List(Of String)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(60)
        Do
            ' Mono hands a finished job to CUPS when its print surface is collected.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Threading.Thread.Sleep(500)
            found.Clear()
            If Directory.Exists(PdfFolder) Then
                For Each pdf As String In Directory.GetFiles(PdfFolder, "*.pdf")
                    If Not earlier.Contains(pdf) Then found.Add(pdf)
                Next
            End If
        Loop Until found.Count >= jobs Or DateTime.Now > deadline
        Threading.Thread.Sleep(1000)
        Return found.OrderBy(Function(pdf) File.GetLastWriteTime(pdf)).Select(AddressOf TextOf).ToArray()
    End Function

    Private Function TextOf(ByVal pdf As String) As String
        Dim tool As New Diagnostics.ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -")
        tool.UseShellExecute = False
        tool.RedirectStandardOutput = True
        Using p As Diagnostics.Process = Diagnostics.Process.Start(tool)
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

End Module
