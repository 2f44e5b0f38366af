/*
 * Drives the event provider against a fake connection point. Subscribing a handler looks up the
 * _DFmlaxcEvents connection point and advises a sink helper that holds its cookie, and the fake's
 * calls reach the handler through that helper. Removing a handler unadvises only the first helper
 * that matches it. ref values the handler sets flow back to the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices.ComTypes;
using FMLAXCLib;
using Xunit;

namespace FMLAXCLib.Tests
{
    /// <summary>
    /// A connection point container of the test's own, standing for the ActiveX control's.
    /// </summary>
    internal sealed class ControlConnectionPoint : IConnectionPointContainer, IConnectionPoint
    {
        /// <summary>
        /// Advised sinks keyed by cookie. Dictionary.Add throws on a repeated cookie, and Unadvise
        /// throws on an unknown one, so a wrong unadvise makes the test fail.
        /// </summary>
        public readonly Dictionary<int, _DFmlaxcEvents> Sinks = new Dictionary<int, _DFmlaxcEvents>();
        public Guid FoundInterface;
        /// <summary>
        /// Pre-incremented in Advise, so the first cookie is 41. A helper left with a default
        /// cookie of 0 would not match it.
        /// </summary>
        private int nextCookie = 40;

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            // Recorded so a test can check which interface the provider asked for.
            FoundInterface = riid;
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++nextCookie;
            Sinks.Add(pdwCookie, (_DFmlaxcEvents)pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            if (!Sinks.Remove(dwCookie)) throw new ArgumentException("unknown cookie");
        }

        /// <summary>The control raising OnChange to every advised sink.</summary>
        public void RaiseOnChange()
        {
            // Iterates a copy, so a handler that unadvises during the call does not change the
            // dictionary while it is being enumerated.
            foreach (_DFmlaxcEvents sink in new List<_DFmlaxcEvents>(Sinks.Values)) sink.OnChange();
        }

        /// <summary>
        /// Any call to these throws and fails the test.
        /// </summary>
        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
        public void GetConnectionInterface(out Guid pIID) { throw new NotSupportedException(); }
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotSupportedException(); }
        public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }
    }

    public class EventProviderTests
    {
        [Fact]
        public void AddAdvisesAHelperThatForwardsTheControlsCall()
        {
            var control = new ControlConnectionPoint();
            _DFmlaxcEvents_Event events = new _DFmlaxcEvents_EventProvider(control);
            int changes = 0;

            events.OnChange += () => changes++;

            Assert.Equal(typeof(_DFmlaxcEvents).GUID, control.FoundInterface);
            var cookie = Assert.Single(control.Sinks).Key;
            Assert.Equal(cookie, ((_DFmlaxcEvents_SinkHelper)control.Sinks[cookie]).m_dwCookie);
            control.RaiseOnChange();
            Assert.Equal(1, changes);
        }

        [Fact]
        public void RemoveUnadvisesTheFirstMatchingHelperOnly()
        {
            var control = new ControlConnectionPoint();
            _DFmlaxcEvents_Event events = new _DFmlaxcEvents_EventProvider(control);
            var calls = new List<string>();
            _DFmlaxcEvents_OnChangeEventHandler first = () => calls.Add("first");
            _DFmlaxcEvents_OnChangeEventHandler second = () => calls.Add("second");
            events.OnChange += first;
            // Read while only one sink exists, so it identifies the helper that forwards to first.
            int firstCookie = control.Sinks.Keys.Single();
            events.OnChange += second;
            events.OnChange += first;

            // Three helpers exist: first at cookie 41, second at 42 and first at 43. Only the
            // earliest match, 41, is unadvised. The test then expects second and first to fire in
            // the order they were added.
            events.OnChange -= first;

            Assert.Equal(2, control.Sinks.Count);
            Assert.False(control.Sinks.ContainsKey(firstCookie));
            control.RaiseOnChange();
            Assert.Equal(new[] { "second", "first" }, calls);
        }

        [Fact]
        public void SinkHelperHandsOnCommandsValueBack()
        {
            var control = new ControlConnectionPoint();
            _DFmlaxcEvents_Event events = new _DFmlaxcEvents_EventProvider(control);
            string command = null;
            events.OnCommand += (string id, ref bool dontProceed) => { command = id; dontProceed = true; };

            bool pfDontProceed = false;
            // Calls the helper directly as the control would. pfDontProceed turns true only if the
            // helper copies the handler's ref value back.
            Assert.Single(control.Sinks).Value.OnCommand("Paste", ref pfDontProceed);

            Assert.Equal("Paste", command);
            Assert.True(pfDontProceed);
        }
    }
}
