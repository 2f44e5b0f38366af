/*
 * Connects .NET handlers to the outgoing _DFmlaxcEvents interface of a COM object through that
 * object's connection point. _DFmlaxcEvents_EventProvider receives the object as an
 * IConnectionPointContainer and waits for the first handler before it looks up the connection
 * point and creates its helper list. Each add creates one _DFmlaxcEvents_SinkHelper that carries
 * only the new handler, registers it with Advise and stores the returned cookie. The object then
 * calls the matching method on every advised helper, and that method forwards the call when its
 * delegate is set. Each remove unadvises the first helper whose handler for that event equals the
 * one given, and the connection point is released when the last helper leaves the list.
 */
namespace FMLAXCLib {
    
    
    /// <summary>
    /// Sink object handed to the COM object through Advise. TypeLibType FHidden hides it in a type
    /// library. ClassInterfaceType.None stops the runtime from building a class interface, so COM
    /// reaches the object only through _DFmlaxcEvents. Each instance stands for one subscription.
    /// An add method sets one of its ten delegates and the rest stay null, so the helper forwards
    /// that one event and drops every other event the object raises on it.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DFmlaxcEvents_SinkHelper : _DFmlaxcEvents {
        
        /// <summary>
        /// One delegate field per event. A given helper has at most one of them non-null. The
        /// remove methods test that field to decide whether this helper belongs to the handler
        /// being removed.
        /// </summary>
        public _DFmlaxcEvents_OnChangeEventHandler m_OnChangeDelegate;
        
        public _DFmlaxcEvents_OnEnterEventHandler m_OnEnterDelegate;
        
        public _DFmlaxcEvents_OnCharEventHandler m_OnCharDelegate;
        
        public _DFmlaxcEvents_OnSetFocusEventHandler m_OnSetFocusDelegate;
        
        public _DFmlaxcEvents_OnKillFocusEventHandler m_OnKillFocusDelegate;
        
        public _DFmlaxcEvents_OnLMouseClickEventHandler m_OnLMouseClickDelegate;
        
        public _DFmlaxcEvents_OnLMouseDblClickEventHandler m_OnLMouseDblClickDelegate;
        
        public _DFmlaxcEvents_OnRMouseClickEventHandler m_OnRMouseClickDelegate;
        
        public _DFmlaxcEvents_OnRMouseDblClickEventHandler m_OnRMouseDblClickDelegate;
        
        public _DFmlaxcEvents_OnCommandEventHandler m_OnCommandDelegate;
        
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this helper. The provider's remove
        /// methods pass it to Unadvise to end exactly this subscription.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The COM object calls this method on every advised helper, including those made for other
        /// events. Those helpers have a null m_OnChangeDelegate, so for them the call does nothing.
        /// </summary>
        public void OnChange() {
            if ((this.m_OnChangeDelegate != null)) {
                this.m_OnChangeDelegate();
            }
        }
        
        public void OnEnter() {
            if ((this.m_OnEnterDelegate != null)) {
                this.m_OnEnterDelegate();
            }
        }
        
        /// <summary>
        /// The character code arrives as an unsigned int and goes to the handler unchanged. The
        /// helper does no conversion or filtering.
        /// </summary>
        public void OnChar(uint nChar) {
            if ((this.m_OnCharDelegate != null)) {
                this.m_OnCharDelegate(nChar);
            }
        }
        
        public void OnSetFocus() {
            if ((this.m_OnSetFocusDelegate != null)) {
                this.m_OnSetFocusDelegate();
            }
        }
        
        public void OnKillFocus() {
            if ((this.m_OnKillFocusDelegate != null)) {
                this.m_OnKillFocusDelegate();
            }
        }
        
        /// <summary>
        /// nFlags and the x and y coordinates pass through as received. No translation is done, so
        /// their meaning is whatever the control sends.
        /// </summary>
        public void OnLMouseClick(uint nFlags, int x, int y) {
            if ((this.m_OnLMouseClickDelegate != null)) {
                this.m_OnLMouseClickDelegate(nFlags, x, y);
            }
        }
        
        /// <summary>
        /// Same null-guarded forwarding as OnLMouseClick, used for the left-button double-click
        /// event.
        /// </summary>
        public void OnLMouseDblClick(uint nFlags, int x, int y) {
            if ((this.m_OnLMouseDblClickDelegate != null)) {
                this.m_OnLMouseDblClickDelegate(nFlags, x, y);
            }
        }
        
        /// <summary>
        /// Forwards the right-button click with its flags and coordinates, only when a handler for
        /// that event was attached to this helper.
        /// </summary>
        public void OnRMouseClick(uint nFlags, int x, int y) {
            if ((this.m_OnRMouseClickDelegate != null)) {
                this.m_OnRMouseClickDelegate(nFlags, x, y);
            }
        }
        
        /// <summary>
        /// Forwards the right-button double-click. The call is a no-op on helpers created for any
        /// other event.
        /// </summary>
        public void OnRMouseDblClick(uint nFlags, int x, int y) {
            if ((this.m_OnRMouseDblClickDelegate != null)) {
                this.m_OnRMouseDblClickDelegate(nFlags, x, y);
            }
        }
        
        /// <summary>
        /// pfDontProceed is passed by reference, so a value the handler assigns goes back to the
        /// control. With no handler, pfDontProceed stays as the control sent it.
        /// </summary>
        public void OnCommand(string strCommandID, ref bool pfDontProceed) {
            if ((this.m_OnCommandDelegate != null)) {
                this.m_OnCommandDelegate(strCommandID, ref pfDontProceed);
            }
        }
        
        /// <summary>
        /// Internal, so only this assembly creates helpers. Every field starts cleared; the
        /// provider's add method later fills in the cookie and exactly one delegate.
        /// </summary>
        internal _DFmlaxcEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnChangeDelegate = null;
            this.m_OnEnterDelegate = null;
            this.m_OnCharDelegate = null;
            this.m_OnSetFocusDelegate = null;
            this.m_OnKillFocusDelegate = null;
            this.m_OnLMouseClickDelegate = null;
            this.m_OnLMouseDblClickDelegate = null;
            this.m_OnRMouseClickDelegate = null;
            this.m_OnRMouseDblClickDelegate = null;
            this.m_OnCommandDelegate = null;
        }
    }
    
    internal sealed partial class _DFmlaxcEvents_EventProvider : _DFmlaxcEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Cast from the constructor argument. Init is its only user, and Init consults it again
        /// whenever the connection point has to be looked up anew.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one helper per successful add, across all ten events in a single shared list. It
        /// is null before the first add and again after the last helper is removed. The remove
        /// methods depend on that null to skip their search.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null means "not connected". Every add checks this field to decide whether Init must run
        /// first. The remove methods set it back to null when they release it.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Runs inside the caller's lock, so only one thread can look up the connection point and
        /// create the list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // FindConnectionPoint takes the identifier of the outgoing interface, _DFmlaxcEvents.
            System.Guid eventInterfaceId = typeof(_DFmlaxcEvents).GUID;
            // Through the ComTypes interface, a failing HRESULT becomes an exception. That
            // exception leaves m_ConnectionPoint null and the list untouched, so the next add runs
            // Init again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventInterfaceId, out pCP);
            this.m_ConnectionPoint = pCP;
            // A fresh list is created on each Init. After a full teardown, the old null list is
            // replaced before any helper is added.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Adds a handler for OnChange. Each call advises a separate helper, even for a handler
        /// already added. Adding the same delegate twice makes it run twice per event, and it then
        /// needs two removes.
        /// </summary>
        public void add_OnChange(_DFmlaxcEvents_OnChangeEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                // Connection setup is lazy. The first add of any event kind, or the first add
                // after the last remove, looks up the connection point.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                // If Advise throws, the helper is never stored in the list. The finally block
                // still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only this event's delegate is set on the new helper. Its other nine delegates
                // stay null, which is how other events are ignored for it.
                helper.m_OnChangeDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one subscription for OnChange. If the list is null, or no helper holds an equal
        /// delegate, the call does nothing and raises no error.
        /// </summary>
        public void remove_OnChange(_DFmlaxcEvents_OnChangeEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Delegate.Equals compares the target and method. A new delegate built
                        // over the same instance method on the same object therefore matches the
                        // one that was added.
                        if (((helper.m_OnChangeDelegate != null) 
                                    && helper.m_OnChangeDelegate.Equals(h))) {
                            // The loop stops right after this removal, so the index shift caused
                            // by RemoveAt never affects a later iteration.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // cnt is the count taken before the removal. Example: helpers A for
                            // OnChange and B for OnChar give cnt 2. Removing A leaves B, and the
                            // break keeps the connection point. A later remove of B sees cnt 1 and
                            // falls through to the release below.
                            if ((cnt > 1)) {
                                break;
                            }
                            // Runs only when the list has just become empty. It releases the
                            // runtime's reference to the connection point.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            // Both fields are cleared so the next add sees a null connection
                            // point, runs Init and gets a new list.
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnEnter. The steps match add_OnChange: lock, lazy Init, Advise a new
        /// helper, record the cookie, set m_OnEnterDelegate and store the helper.
        /// </summary>
        public void add_OnEnter(_DFmlaxcEvents_OnEnterEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnEnterDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Example: the list holds A with an OnChange handler and B with handler h for OnEnter. cnt
        /// is 2, index 0 is skipped because A's OnEnter delegate is null, and index 1 matches. B is
        /// removed and unadvised, and because cnt 2 is greater than 1 the connection point is kept.
        /// </summary>
        public void remove_OnEnter(_DFmlaxcEvents_OnEnterEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnEnterDelegate != null) 
                                    && helper.m_OnEnterDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnChar. Only m_OnCharDelegate is set on the new helper, so that
        /// helper forwards character events alone.
        /// </summary>
        public void add_OnChar(_DFmlaxcEvents_OnCharEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCharDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first OnChar subscription whose delegate equals h. A handler added twice
        /// keeps one subscription until a second remove.
        /// </summary>
        public void remove_OnChar(_DFmlaxcEvents_OnCharEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnCharDelegate != null) 
                                    && helper.m_OnCharDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnSetFocus. If no connection point is held, Init looks it up first,
        /// so this can be the first subscription of any kind.
        /// </summary>
        public void add_OnSetFocus(_DFmlaxcEvents_OnSetFocusEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnSetFocusDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one OnSetFocus subscription. The "last helper" test counts helpers for all
        /// events, not only focus handlers.
        /// </summary>
        public void remove_OnSetFocus(_DFmlaxcEvents_OnSetFocusEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnSetFocusDelegate != null) 
                                    && helper.m_OnSetFocusDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnKillFocus, serialized with every other add and remove by the lock
        /// on this provider.
        /// </summary>
        public void add_OnKillFocus(_DFmlaxcEvents_OnKillFocusEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnKillFocusDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one OnKillFocus subscription. When that helper was the only one left, the
        /// connection point is released and both fields are reset to null.
        /// </summary>
        public void remove_OnKillFocus(_DFmlaxcEvents_OnKillFocusEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnKillFocusDelegate != null) 
                                    && helper.m_OnKillFocusDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnLMouseClick. The handler later receives the flags and coordinates
        /// that OnLMouseClick on the helper forwards.
        /// </summary>
        public void add_OnLMouseClick(_DFmlaxcEvents_OnLMouseClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnLMouseClickDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first matching OnLMouseClick subscription. Helpers made for other mouse
        /// events have a null delegate here and are skipped.
        /// </summary>
        public void remove_OnLMouseClick(_DFmlaxcEvents_OnLMouseClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnLMouseClickDelegate != null) 
                                    && helper.m_OnLMouseClickDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnLMouseDblClick on its own helper with its own cookie. It does not
        /// share a helper with the single-click handler.
        /// </summary>
        public void add_OnLMouseDblClick(_DFmlaxcEvents_OnLMouseDblClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnLMouseDblClickDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one OnLMouseDblClick subscription. A handler attached only for OnLMouseClick is
        /// not touched, even if it is the same delegate.
        /// </summary>
        public void remove_OnLMouseDblClick(_DFmlaxcEvents_OnLMouseDblClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnLMouseDblClickDelegate != null) 
                                    && helper.m_OnLMouseDblClickDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnRMouseClick by advising a new helper whose only non-null delegate
        /// is m_OnRMouseClickDelegate.
        /// </summary>
        public void add_OnRMouseClick(_DFmlaxcEvents_OnRMouseClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnRMouseClickDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one OnRMouseClick subscription. If the list is already null, for example after
        /// every handler was removed, nothing happens.
        /// </summary>
        public void remove_OnRMouseClick(_DFmlaxcEvents_OnRMouseClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnRMouseClickDelegate != null) 
                                    && helper.m_OnRMouseClickDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnRMouseDblClick, running Init first when the connection point is
        /// absent.
        /// </summary>
        public void add_OnRMouseDblClick(_DFmlaxcEvents_OnRMouseDblClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnRMouseDblClickDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first OnRMouseDblClick subscription equal to h. The Unadvise call uses that
        /// helper's own cookie.
        /// </summary>
        public void remove_OnRMouseDblClick(_DFmlaxcEvents_OnRMouseDblClickEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnRMouseDblClickDelegate != null) 
                                    && helper.m_OnRMouseDblClickDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds a handler for OnCommand. The helper passes pfDontProceed by reference, so a value
        /// this handler assigns reaches the control.
        /// </summary>
        public void add_OnCommand(_DFmlaxcEvents_OnCommandEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DFmlaxcEvents_SinkHelper helper = new _DFmlaxcEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCommandDelegate = h;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one OnCommand subscription. Like the other removes, it releases the connection
        /// point only when the list held exactly one helper before the removal.
        /// </summary>
        public void remove_OnCommand(_DFmlaxcEvents_OnCommandEventHandler h) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((helper.m_OnCommandDelegate != null) 
                                    && helper.m_OnCommandDelegate.Equals(h))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt > 1)) {
                                break;
                            }
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only stores the container. No connection point is looked up until the first add, and the
        /// cast throws InvalidCastException if the object does not support
        /// IConnectionPointContainer.
        /// </summary>
        public _DFmlaxcEvents_EventProvider(object connectionPointContainer) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(connectionPointContainer));
        }
        
        /// <summary>
        /// Runs Finalize directly, then suppresses the finalizer so the garbage collector does not
        /// run the same cleanup a second time.
        /// </summary>
        public void Dispose() {
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
}
