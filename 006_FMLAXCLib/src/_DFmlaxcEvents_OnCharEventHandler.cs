/*
 * Handler type for OnChar, receiving nChar as an unsigned 32-bit value.
 */
namespace FMLAXCLib
{
    using System.Runtime.InteropServices;
    
    [ComVisible(false)]
    public delegate void _DFmlaxcEvents_OnCharEventHandler(uint nChar);
}
