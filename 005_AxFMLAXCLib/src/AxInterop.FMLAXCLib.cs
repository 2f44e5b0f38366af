#pragma warning disable 1591
namespace AxFMLAXCLib
{
    using System;
    using System.Windows.Forms;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The implementation class of the managed event sink interface _DFmlaxcEvents
    /// </summary>
    /// <remarks>
    /// Use the AxFmlaxcEventMulticaster class handling the event multicasting
    /// </remarks>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxFmlaxcEventMulticaster : FMLAXCLib._DFmlaxcEvents
    {
        
        /// <summary>
        /// Target of every forwarded event and also the sender handed to handlers; only the
        /// constructor assigns it.
        /// </summary>
        private AxFmlaxc parent;
        
        /// <summary>
        /// Creates a new AxFmlaxcEventMulticaster to delegate events to a specific component
        /// </summary>
        public AxFmlaxcEventMulticaster(AxFmlaxc parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// OnChange delegate method
        /// </summary>
        public virtual void OnChange()
        {
            // Events with no payload get a new empty EventArgs on each call rather than a shared
            // instance.
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOnChange(parent, e);
        }

        /// <summary>
        /// OnEnter delegate method
        /// </summary>
        public virtual void OnEnter()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOnEnter(parent, e);
        }

        /// <summary>
        /// OnChar delegate method
        /// </summary>
        public virtual void OnChar(uint nChar)
        {
            // The character code goes into the event object's nChar field unchanged, with no
            // translation.
            AxFMLAXCLib._DFmlaxcEvents_OnCharEvent e = new AxFMLAXCLib._DFmlaxcEvents_OnCharEvent(nChar);
            parent.RaiseOnOnChar(parent, e);
        }

        /// <summary>
        /// OnSetFocus delegate method
        /// </summary>
        public virtual void OnSetFocus()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOnSetFocus(parent, e);
        }

        /// <summary>
        /// OnKillFocus delegate method
        /// </summary>
        public virtual void OnKillFocus()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOnKillFocus(parent, e);
        }

        /// <summary>
        /// OnLMouseClick delegate method
        /// </summary>
        public virtual void OnLMouseClick(uint nFlags, int x, int y)
        {
            // Flags and coordinates are copied as received; all four mouse methods follow this
            // same pattern with their own argument class.
            AxFMLAXCLib._DFmlaxcEvents_OnLMouseClickEvent e = new AxFMLAXCLib._DFmlaxcEvents_OnLMouseClickEvent(nFlags, x, y);
            parent.RaiseOnOnLMouseClick(parent, e);
        }

        /// <summary>
        /// OnLMouseDblClick delegate method
        /// </summary>
        public virtual void OnLMouseDblClick(uint nFlags, int x, int y)
        {
            AxFMLAXCLib._DFmlaxcEvents_OnLMouseDblClickEvent e = new AxFMLAXCLib._DFmlaxcEvents_OnLMouseDblClickEvent(nFlags, x, y);
            parent.RaiseOnOnLMouseDblClick(parent, e);
        }

        /// <summary>
        /// OnRMouseClick delegate method
        /// </summary>
        public virtual void OnRMouseClick(uint nFlags, int x, int y)
        {
            AxFMLAXCLib._DFmlaxcEvents_OnRMouseClickEvent e = new AxFMLAXCLib._DFmlaxcEvents_OnRMouseClickEvent(nFlags, x, y);
            parent.RaiseOnOnRMouseClick(parent, e);
        }

        /// <summary>
        /// OnRMouseDblClick delegate method
        /// </summary>
        public virtual void OnRMouseDblClick(uint nFlags, int x, int y)
        {
            AxFMLAXCLib._DFmlaxcEvents_OnRMouseDblClickEvent e = new AxFMLAXCLib._DFmlaxcEvents_OnRMouseDblClickEvent(nFlags, x, y);
            parent.RaiseOnOnRMouseDblClick(parent, e);
        }

        /// <summary>
        /// OnCommand delegate method
        /// </summary>
        public virtual void OnCommand(string strCommandID, ref bool pfDontProceed)
        {
            // The incoming flag seeds the event object, so handlers see the value the caller
            // supplied before deciding whether to change it.
            AxFMLAXCLib._DFmlaxcEvents_OnCommandEvent e = new AxFMLAXCLib._DFmlaxcEvents_OnCommandEvent(strCommandID, pfDontProceed);
            // The same argument object goes to the handlers, so any change they make to
            // pfDontProceed is visible in e after this call.
            parent.RaiseOnOnCommand(parent, e);
            // Copying the field back through the ref parameter is how a handler's decision reaches
            // the caller; without this line, setting pfDontProceed in a handler would have no
            // effect. Example: the caller passes false, a handler sets e.pfDontProceed = true, and
            // the caller's variable ends up true.
            pfDontProceed = e.pfDontProceed;
        }                        
    }
    
    /// <summary>
    /// Handler signatures for the data-carrying events; events without data use the plain EventArgs
    /// passed by the sink.
    /// </summary>
    public delegate void _DFmlaxcEvents_OnCharEventHandler(object sender, _DFmlaxcEvents_OnCharEvent e);
    public delegate void _DFmlaxcEvents_OnLMouseClickEventHandler(object sender, _DFmlaxcEvents_OnLMouseClickEvent e);
    public delegate void _DFmlaxcEvents_OnLMouseDblClickEventHandler(object sender, _DFmlaxcEvents_OnLMouseDblClickEvent e);
    public delegate void _DFmlaxcEvents_OnRMouseClickEventHandler(object sender, _DFmlaxcEvents_OnRMouseClickEvent e);
    public delegate void _DFmlaxcEvents_OnRMouseDblClickEventHandler(object sender, _DFmlaxcEvents_OnRMouseDblClickEvent e);
    public delegate void _DFmlaxcEvents_OnCommandEventHandler(object sender, _DFmlaxcEvents_OnCommandEvent e);

    ///<summary>
    ///_DFmlaxcEvents_OnCharEvent
    ///</summary>
    public class _DFmlaxcEvents_OnCharEvent
    {
        /// <summary>
        /// Public field rather than a property; set by the constructor and readable or writable by
        /// any handler.
        /// </summary>
        public uint nChar;
                
        ///<summary>
        ///Constructor
        ///</summary>
        public _DFmlaxcEvents_OnCharEvent(uint nChar)
        {
            this.nChar = nChar;
        }
    }    
    
    ///<summary>
    ///_DFmlaxcEvents_OnLMouseClickEvent
    ///</summary>
    public class _DFmlaxcEvents_OnLMouseClickEvent
    {
        /// <summary>
        /// nFlags holds the raw unsigned value from the interface method; x and y are signed, so
        /// negative coordinates pass through intact.
        /// </summary>
        public uint nFlags;
        public int x;
        public int y;
                
        ///<summary>
        ///Constructor
        ///</summary>
        public _DFmlaxcEvents_OnLMouseClickEvent(uint nFlags, int x, int y)
        {
            this.nFlags = nFlags;
            this.x = x;
            this.y = y;
        }
    }    
    
    ///<summary>
    ///_DFmlaxcEvents_OnLMouseDblClickEvent
    ///</summary>
    public class _DFmlaxcEvents_OnLMouseDblClickEvent
    {
        /// <summary>
        /// Same layout and copying as the left-click class; only the event it accompanies differs.
        /// </summary>
        public uint nFlags;
        public int x;
        public int y;
                
        ///<summary>
        ///Constructor
        ///</summary>
        public _DFmlaxcEvents_OnLMouseDblClickEvent(uint nFlags, int x, int y)
        {
            this.nFlags = nFlags;
            this.x = x;
            this.y = y;
        }
    }    
    
    ///<summary>
    ///_DFmlaxcEvents_OnRMouseClickEvent
    ///</summary>
    public class _DFmlaxcEvents_OnRMouseClickEvent
    {
        /// <summary>
        /// Same layout as the left-button classes, used for right-button clicks.
        /// </summary>
        public uint nFlags;
        public int x;
        public int y;
                
        ///<summary>
        ///Constructor
        ///</summary>
        public _DFmlaxcEvents_OnRMouseClickEvent(uint nFlags, int x, int y)
        {
            this.nFlags = nFlags;
            this.x = x;
            this.y = y;
        }
    }    
    
    ///<summary>
    ///_DFmlaxcEvents_OnRMouseDblClickEvent
    ///</summary>
    public class _DFmlaxcEvents_OnRMouseDblClickEvent
    {
        /// <summary>
        /// Same layout again, used for right-button double clicks.
        /// </summary>
        public uint nFlags;
        public int x;
        public int y;
                
        ///<summary>
        ///Constructor
        ///</summary>
        public _DFmlaxcEvents_OnRMouseDblClickEvent(uint nFlags, int x, int y)
        {
            this.nFlags = nFlags;
            this.x = x;
            this.y = y;
        }
    }    
    
    ///<summary>
    ///_DFmlaxcEvents_OnCommandEvent
    ///</summary>
    public class _DFmlaxcEvents_OnCommandEvent
    {
        /// <summary>
        /// Identifier string exactly as supplied by the interface call; it is not checked or
        /// changed here.
        /// </summary>
        public string strCommandID;
        /// <summary>
        /// Writable so handlers can set it; the sink reads it back after raising the event and
        /// returns it through its ref parameter.
        /// </summary>
        public bool pfDontProceed;
                
        ///<summary>
        ///Constructor
        ///</summary>
        public _DFmlaxcEvents_OnCommandEvent(string strCommandID, bool pfDontProceed)
        {
            this.strCommandID = strCommandID;
            this.pfDontProceed = pfDontProceed;
        }
    }    
}
#pragma warning restore 1591
