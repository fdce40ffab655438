// Stands in for ActiveDs, the interop types of Windows' Active Directory Service Interfaces
// (activeds.tlb), which ZallaLix's SYSATRABase.StartServiceNT uses to start a Windows service.
// Only the members it calls; there are no WinNT:// objects here, so that path ends in its own Catch.
namespace ActiveDs
{
    public class WinNTSystemInfo
    {
        public string ComputerName { get { return System.Environment.MachineName; } }
    }

    public interface IADsComputer
    {
    }

    public interface IADsServiceOperations
    {
        void Start();
    }
}
