Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

''' <summary>
''' 通常使うプリンタ: the programs make the chosen printer the default while they print and set
''' back the default they found (gstrDefaultPrinterNm) afterwards.
''' </summary>
Partial Public Module FK01

    <DllImport("winspool.drv", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function SetDefaultPrinter(ByVal Name As String) As Boolean
    End Function

    ''' <summary>
    ''' Makes the installed printer PI_PrinterNm the default printer of this login: on Windows
    ''' through the spooler, elsewhere through CUPS (lpoptions -d, the default that Mono's
    ''' printing uses). An empty name or a printer that is not installed changes nothing.
    ''' Returns 0, or -255 when the printer could not be set.
    ''' </summary>
    Public Function FK01_SetDefaultPrinter(ByVal PI_PrinterNm As String) As Integer
        Try
            PI_PrinterNm = If(PI_PrinterNm, "").Trim
            If PI_PrinterNm = "" Then Return -255
            If Not PrinterSettings.InstalledPrinters.Cast(Of String)().Contains(PI_PrinterNm) Then Return -255
            If New PrinterSettings().PrinterName = PI_PrinterNm Then Return 0

            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Return If(SetDefaultPrinter(PI_PrinterNm), 0, -255)
            End If

            Dim psi As New ProcessStartInfo("lpoptions", "-d """ & PI_PrinterNm.Replace("""", "") & """") With {
                .UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p As Process = Process.Start(psi)
                p.StandardOutput.ReadToEnd()
                p.StandardError.ReadToEnd()
                If Not p.WaitForExit(10000) Then Return -255
                Return If(p.ExitCode = 0, 0, -255)
            End Using
        Catch ex As Exception
            Return -255
        End Try
    End Function

End Module
