/*
 * Declares the coclass's events as extern members, so a handler subscribed on an FmlaxcClass
 * instance is attached through the runtime's COM event support instead of a managed body.
 */
namespace FMLAXCLib
{
    /// <summary>
    /// The control's ten notifications, raised by the ActiveX control through its connection point.
    /// </summary>
    public partial class FmlaxcClass
    {
        /// <summary>
        /// Each event matches one event of _DFmlaxcEvents_Event by name and delegate type, and
        /// OnCommand's handler can write back through its ref argument.
        /// </summary>
        public virtual extern event _DFmlaxcEvents_OnChangeEventHandler OnChange;
        public virtual extern event _DFmlaxcEvents_OnEnterEventHandler OnEnter;
        public virtual extern event _DFmlaxcEvents_OnCharEventHandler OnChar;
        public virtual extern event _DFmlaxcEvents_OnSetFocusEventHandler OnSetFocus;
        public virtual extern event _DFmlaxcEvents_OnKillFocusEventHandler OnKillFocus;
        public virtual extern event _DFmlaxcEvents_OnLMouseClickEventHandler OnLMouseClick;
        public virtual extern event _DFmlaxcEvents_OnLMouseDblClickEventHandler OnLMouseDblClick;
        public virtual extern event _DFmlaxcEvents_OnRMouseClickEventHandler OnRMouseClick;
        public virtual extern event _DFmlaxcEvents_OnRMouseDblClickEventHandler OnRMouseDblClick;
        public virtual extern event _DFmlaxcEvents_OnCommandEventHandler OnCommand;
    }
}
