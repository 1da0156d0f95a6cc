/*
 * Entry point that hands control to the managed Burn host with a WixBootstrapper, then returns 0.
 */
using WixToolset.BootstrapperApplicationApi;
using Wix.ExcelAddIn.UI;

internal class Program
{
    private static int Main(string[] args)
    {
        ManagedBootstrapperApplication.Run(new WixBootstrapper());
        return 0;
    }
}
