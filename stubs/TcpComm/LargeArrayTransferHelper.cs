// Stand-in for the TcpComm library, written for this project: FenriBexComm only declares a field of this type and calls nothing on it.
namespace MyInterop.TcpComm.Utilities
{
    public class LargeArrayTransferHelper { }
}
