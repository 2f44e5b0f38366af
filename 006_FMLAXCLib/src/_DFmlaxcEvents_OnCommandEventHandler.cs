/*
 * Handler type for OnCommand; assignments to pfDontProceed flow back through ref.
 */
namespace FMLAXCLib
{
    using System.Runtime.InteropServices;
    
    [ComVisible(false)]
    public delegate void _DFmlaxcEvents_OnCommandEventHandler([MarshalAs(UnmanagedType.BStr)] string strCommandID, ref bool pfDontProceed);
}
