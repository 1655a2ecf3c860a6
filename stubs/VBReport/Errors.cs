// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// Errors: a failing call sets CellReport.ErrorNo / ErrorMessage and raises CellReport.Error on
// the caller's thread, inside the call, so a handler that throws ends the caller's Try. With no
// handler attached the call throws a ReportException instead.
using System;

namespace AdvanceSoftware.VBReport
{
    public delegate void ReportErrorEventHandler(object sender, ReportErrorEventArgs e);

    public class ReportErrorEventArgs : EventArgs
    {
        public ReportErrorEventArgs(ErrorNo errorNo, string errorMessage)
        {
            ErrorNo = errorNo;
            ErrorMessage = errorMessage ?? "";
        }

        public ErrorNo ErrorNo { get; }
        public string ErrorMessage { get; }
    }

    public class ReportException : Exception
    {
        public ReportException(ErrorNo errorNo, string message) : base(message)
        {
            ErrorNo = errorNo;
        }

        public ErrorNo ErrorNo { get; }
    }
}
