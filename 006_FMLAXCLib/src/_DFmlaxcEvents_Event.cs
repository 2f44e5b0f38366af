/*
 * Declares the ten events through which managed code subscribes to the control's notifications.
 * ComEventInterface binds the interface to the source interface _DFmlaxcEvents and to
 * _DFmlaxcEvents_EventProvider, which carries out every add and remove.
 */
namespace FMLAXCLib
{
    using System.Runtime.InteropServices;
    
    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), ComEventInterface(typeof(_DFmlaxcEvents), typeof(_DFmlaxcEvents_EventProvider))]
    public interface _DFmlaxcEvents_Event
    {
        event _DFmlaxcEvents_OnChangeEventHandler OnChange;
        event _DFmlaxcEvents_OnEnterEventHandler OnEnter;
        event _DFmlaxcEvents_OnCharEventHandler OnChar;
        event _DFmlaxcEvents_OnSetFocusEventHandler OnSetFocus;
        event _DFmlaxcEvents_OnKillFocusEventHandler OnKillFocus;
        event _DFmlaxcEvents_OnLMouseClickEventHandler OnLMouseClick;
        event _DFmlaxcEvents_OnLMouseDblClickEventHandler OnLMouseDblClick;
        event _DFmlaxcEvents_OnRMouseClickEventHandler OnRMouseClick;
        event _DFmlaxcEvents_OnRMouseDblClickEventHandler OnRMouseDblClick;
        event _DFmlaxcEvents_OnCommandEventHandler OnCommand;
    }
}
