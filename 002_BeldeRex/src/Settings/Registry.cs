using Microsoft.Win32;

namespace BeldeRex.Settings
{
    /// <summary>
    /// Neither enum here sets explicit values, so reordering members changes the numbers they
    /// convert to.
    /// </summary>
    public enum UserLevel
    {
        CurrentUser,
        LocalMachine
    }
    
    /// <summary>
    /// Can be used as proxies for other registry keys
    /// </summary>
    public enum RegistryType
    {
        ClassesRoot,
        CurrentConfig,
        CurrentUser,
        DynData,
        LocalMachine,
        PreformanceData,
        Users
    }
}
