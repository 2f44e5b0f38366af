/*
 * Maps each event of _DFmlaxcEvents_Event onto the provider's add_ and remove_ methods and tears
 * down all sinks at the end. Subscribing through the interface lands in add_X, which advises a new
 * sink helper on the control's connection point, and unsubscribing lands in remove_X. Finalize,
 * which Dispose calls, takes the same instance lock as those methods.
 */
namespace FMLAXCLib {
    
    
    internal sealed partial class _DFmlaxcEvents_EventProvider {
        
        /// <summary>
        /// These are explicit interface implementations, reachable only through
        /// _DFmlaxcEvents_Event; all the locking and list work happens in the add_ and remove_
        /// methods they call.
        /// </summary>
        event _DFmlaxcEvents_OnChangeEventHandler _DFmlaxcEvents_Event.OnChange {
            add { this.add_OnChange(value); }
            remove { this.remove_OnChange(value); }
        }
        
        event _DFmlaxcEvents_OnEnterEventHandler _DFmlaxcEvents_Event.OnEnter {
            add { this.add_OnEnter(value); }
            remove { this.remove_OnEnter(value); }
        }
        
        event _DFmlaxcEvents_OnCharEventHandler _DFmlaxcEvents_Event.OnChar {
            add { this.add_OnChar(value); }
            remove { this.remove_OnChar(value); }
        }
        
        event _DFmlaxcEvents_OnSetFocusEventHandler _DFmlaxcEvents_Event.OnSetFocus {
            add { this.add_OnSetFocus(value); }
            remove { this.remove_OnSetFocus(value); }
        }
        
        event _DFmlaxcEvents_OnKillFocusEventHandler _DFmlaxcEvents_Event.OnKillFocus {
            add { this.add_OnKillFocus(value); }
            remove { this.remove_OnKillFocus(value); }
        }
        
        event _DFmlaxcEvents_OnLMouseClickEventHandler _DFmlaxcEvents_Event.OnLMouseClick {
            add { this.add_OnLMouseClick(value); }
            remove { this.remove_OnLMouseClick(value); }
        }
        
        event _DFmlaxcEvents_OnLMouseDblClickEventHandler _DFmlaxcEvents_Event.OnLMouseDblClick {
            add { this.add_OnLMouseDblClick(value); }
            remove { this.remove_OnLMouseDblClick(value); }
        }
        
        event _DFmlaxcEvents_OnRMouseClickEventHandler _DFmlaxcEvents_Event.OnRMouseClick {
            add { this.add_OnRMouseClick(value); }
            remove { this.remove_OnRMouseClick(value); }
        }
        
        event _DFmlaxcEvents_OnRMouseDblClickEventHandler _DFmlaxcEvents_Event.OnRMouseDblClick {
            add { this.add_OnRMouseDblClick(value); }
            remove { this.remove_OnRMouseDblClick(value); }
        }
        
        event _DFmlaxcEvents_OnCommandEventHandler _DFmlaxcEvents_Event.OnCommand {
            add { this.add_OnCommand(value); }
            remove { this.remove_OnCommand(value); }
        }
        
        /// <summary>
        /// Unadvises every helper still in the list and releases the connection point. A provider
        /// with no connection point has nothing to release. Errors are swallowed, since this runs on
        /// the way out.
        /// </summary>
        public void Finalize() {
            // This is the same lock the add and remove methods take, so teardown cannot interleave
            // with a half-finished Advise or Unadvise.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint != null)) {
                    // The loop only reads the list, so the count taken here stays valid for every
                    // iteration.
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index = (index + 1)) {
                        _DFmlaxcEvents_SinkHelper helper = ((_DFmlaxcEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Each helper is detached with the cookie that Advise returned when the
                        // helper was added.
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                // Runs after the empty catch as well, so the lock is released even when Unadvise
                // or ReleaseComObject throws.
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
