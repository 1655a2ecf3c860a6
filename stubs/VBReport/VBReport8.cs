// Stands in for AdvanceSoftware VBReport (outside code that cannot be had here).
// The AdvanceSoftware.VBReport8 names that some forms use. CellReport and ReportErrorEventArgs
// derive from the AdvanceSoftware.VBReport ones, so code written for either (for example a
// shared error handler taking AdvanceSoftware.VBReport.CellReport) takes both; the enumerations
// have the same values as theirs.
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;

namespace AdvanceSoftware.VBReport8
{
    public delegate void ReportErrorEventHandler(object sender, ReportErrorEventArgs e);

    public class ReportErrorEventArgs : AdvanceSoftware.VBReport.ReportErrorEventArgs
    {
        public ReportErrorEventArgs(AdvanceSoftware.VBReport.ErrorNo errorNo, string errorMessage)
            : base(errorNo, errorMessage)
        {
        }
    }

    public class CellReport : AdvanceSoftware.VBReport.CellReport
    {
        public CellReport()
        {
        }

        public CellReport(IContainer container) : base(container)
        {
        }

        /// <summary>Raised, inside the failing call, when a report call fails.</summary>
        public new event ReportErrorEventHandler Error;

        protected override bool HasErrorHandlers => Error != null || base.HasErrorHandlers;

        protected override AdvanceSoftware.VBReport.ReportErrorEventArgs CreateErrorArgs(AdvanceSoftware.VBReport.ErrorNo no, string message)
        {
            return new ReportErrorEventArgs(no, message);
        }

        protected override void OnError(AdvanceSoftware.VBReport.ReportErrorEventArgs e)
        {
            base.OnError(e);
            Error?.Invoke(this, (ReportErrorEventArgs)e);
        }
    }

    public enum BorderStyle
    {
        None = AdvanceSoftware.VBReport.BorderStyle.None,
        Thin = AdvanceSoftware.VBReport.BorderStyle.Thin,
        Medium = AdvanceSoftware.VBReport.BorderStyle.Medium,
        Dashed = AdvanceSoftware.VBReport.BorderStyle.Dashed,
        Dotted = AdvanceSoftware.VBReport.BorderStyle.Dotted,
        Thick = AdvanceSoftware.VBReport.BorderStyle.Thick,
        Double = AdvanceSoftware.VBReport.BorderStyle.Double,
        Hair = AdvanceSoftware.VBReport.BorderStyle.Hair,
    }

    public enum xlColor
    {
        Black = AdvanceSoftware.VBReport.xlColor.Black,
        White = AdvanceSoftware.VBReport.xlColor.White,
        LightGray = AdvanceSoftware.VBReport.xlColor.LightGray,
    }
}

namespace AdvanceSoftware.VBReport8.BarCode
{
    public enum BarCodeType
    {
        Code39 = AdvanceSoftware.VBReport.BarCode.BarCodeType.Code39,
        QREnhanced = AdvanceSoftware.VBReport.BarCode.BarCodeType.QREnhanced,
    }

    public enum Unit
    {
        Pixel_72 = AdvanceSoftware.VBReport.BarCode.Unit.Pixel_72,
        mm = AdvanceSoftware.VBReport.BarCode.Unit.mm,
    }

    public class BarCode : AdvanceSoftware.VBReport.BarCode.BarCode
    {
        public new BarCodeType Type
        {
            get => (BarCodeType)base.Type;
            set => base.Type = (AdvanceSoftware.VBReport.BarCode.BarCodeType)value;
        }

        public new Unit Unit
        {
            get => (Unit)base.Unit;
            set => base.Unit = (AdvanceSoftware.VBReport.BarCode.Unit)value;
        }
    }
}
