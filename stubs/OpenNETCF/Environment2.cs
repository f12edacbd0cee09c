// Stands in for OpenNETCF.Environment2 (device information of the OpenNETCF library): only MachineName.
namespace OpenNETCF
{
    public static class Environment2
    {
        public static string MachineName => System.Environment.MachineName;
    }
}
