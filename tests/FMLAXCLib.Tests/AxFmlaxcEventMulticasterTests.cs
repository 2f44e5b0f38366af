/*
 * Checks that the multicaster, given a parent AxFmlaxc, raises the parent's matching event with
 * the parent as sender and the call's arguments packed into the event object. For OnCommand, a
 * value the handler sets on the event object must come back through the ref argument.
 */
using AxFMLAXCLib;
using Xunit;

namespace FMLAXCLib.Tests
{
    public class AxFmlaxcEventMulticasterTests
    {
        [Fact]
        public void NotificationIsRaisedOnTheParentWithItsArguments()
        {
            var parent = new AxFmlaxc();
            object sender = null;
            _DFmlaxcEvents_OnLMouseClickEvent args = null;
            parent.OnLMouseClick += (s, e) => { sender = s; args = e; };

            new AxFmlaxcEventMulticaster(parent).OnLMouseClick(1, 20, 30);

            Assert.Same(parent, sender);
            Assert.Equal(1u, args.nFlags);
            Assert.Equal(20, args.x);
            Assert.Equal(30, args.y);
        }

        [Fact]
        public void OnCommandHandsTheHandlersAnswerBack()
        {
            var parent = new AxFmlaxc();
            parent.OnCommand += (s, e) => e.pfDontProceed = true;

            bool pfDontProceed = false;
            // pfDontProceed starts false, so it can only be true if the multicaster copies the
            // handler's value back after raising the event.
            new AxFmlaxcEventMulticaster(parent).OnCommand("Cut", ref pfDontProceed);

            Assert.True(pfDontProceed);
        }
    }
}
