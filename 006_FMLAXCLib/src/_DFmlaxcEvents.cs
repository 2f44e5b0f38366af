/*
 * Declares the outgoing dispatch interface that the control calls on a client sink for change,
 * Enter, character, focus, mouse-click and command notifications, under DispIds 1 through 10. The
 * delegate types that follow match these ten signatures one for one, so a separate handler can be
 * attached to each event.
 */
namespace FMLAXCLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	[ComImport, Guid("5AC95C1A-A8B4-4602-BA65-43F087F9AFB9"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DFmlaxcEvents
	{
	    [DispId(1)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnChange();
	    [DispId(2)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnEnter();
	    [DispId(3)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnChar(uint nChar);
	    [DispId(4)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnSetFocus();
	    [DispId(5)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnKillFocus();
	    /// <summary>
	    /// Each mouse event carries nFlags as an unsigned value plus signed x and y coordinates.
	    /// </summary>
	    [DispId(6)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnLMouseClick(uint nFlags, int x, int y);
	    [DispId(7)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnLMouseDblClick(uint nFlags, int x, int y);
	    [DispId(8)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnRMouseClick(uint nFlags, int x, int y);
	    [DispId(9)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnRMouseDblClick(uint nFlags, int x, int y);
	    /// <summary>
	    /// pfDontProceed is passed by reference, so a value the handler assigns is written back to
	    /// the control when the call returns.
	    /// </summary>
	    [DispId(10)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void OnCommand([MarshalAs(UnmanagedType.BStr)] string strCommandID, ref bool pfDontProceed);
	}
}
