/*
 * Handler type for OnRMouseDblClick, taking nFlags and the x, y position.
 */
namespace FMLAXCLib
{
    using System.Runtime.InteropServices;
    
    [ComVisible(false)]
    public delegate void _DFmlaxcEvents_OnRMouseDblClickEventHandler(uint nFlags, int x, int y);
}
