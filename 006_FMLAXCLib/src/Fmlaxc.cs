/*
 * Joins _DFmlaxc and its events; CoClass makes new Fmlaxc() create an FmlaxcClass.
 */
namespace FMLAXCLib
{
    using System.Runtime.InteropServices;
    
    [ComImport, Guid("2CB62371-58BC-4DA0-9C21-1B19292AD19C"), CoClass(typeof(FmlaxcClass))]
    public interface Fmlaxc : _DFmlaxc, _DFmlaxcEvents_Event
    {
    }
}
