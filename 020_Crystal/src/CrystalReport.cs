namespace Crystal
{
    using System.Runtime.InteropServices;

    // The control's interfaces that CrystalReportClass names; nothing in the program calls the control through them.
    public interface CrystalCtrl
    {
    }

    public interface CrystalReportEvents
    {
    }

    public interface CrystalReportEvents_Event
    {
    }

    [CoClass(typeof(CrystalReportClass))]
    public interface CrystalReport : CrystalCtrl, CrystalReportEvents_Event
    {
    }
}
