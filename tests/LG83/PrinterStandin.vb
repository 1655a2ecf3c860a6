Imports System.Runtime.InteropServices

''' <summary>
''' The printer of the print-server stand-in (stubs/Cups, started by tools/printer.sh) for the
''' tests that print: Use points libcups of the tests' UI thread at it (cupsSetServer, as
''' CUPS_SERVER does for the programs that start.sh runs), Release gives the thread back its own
''' setting (no printer here), so the other tests see the machine as it is.
''' </summary>
Public Module PrinterStandin

    <DllImport("libcups.so.2", CharSet:=CharSet.Ansi)>
    Private Sub cupsSetServer(ByVal server As String)
    End Sub

    ''' <summary>host:port of the stand-in (FKHB_CUPS_PORT, as tools/printer.sh reads it).</summary>
    Public ReadOnly Property Server As String
        Get
            Dim port As String = Environment.GetEnvironmentVariable("FKHB_CUPS_PORT")
            Return "127.0.0.1:" & If(String.IsNullOrEmpty(port), "6310", port)
        End Get
    End Property

    Public Sub Use()
        cupsSetServer(Server)
        Forget()
    End Sub

    Public Sub Release()
        cupsSetServer(Nothing)
        Forget()
    End Sub

    ''' <summary>
    ''' Mono keeps what it found on the last server (PrintingServicesUnix: the default printer, and
    ''' the installed printers that it reloads only when it holds none); both go back to what a fresh
    ''' process holds ("" and none: LoadPrinters calls default_printer.Equals, so not Nothing), so
    ''' Mono asks the server now set and no test sees the printers of another setting.
    ''' </summary>
    Private Sub Forget()
        Dim t As Type = GetType(Drawing.Printing.PrinterSettings).Assembly.GetType("System.Drawing.Printing.PrintingServicesUnix")
        If t Is Nothing Then Return
        Const f As Reflection.BindingFlags = Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic
        t.GetField("default_printer", f)?.SetValue(Nothing, "")
        TryCast(t.GetField("installed_printers", f)?.GetValue(Nothing), Collections.Hashtable)?.Clear()
    End Sub

End Module
