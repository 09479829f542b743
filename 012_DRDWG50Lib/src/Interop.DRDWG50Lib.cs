/*
 * Receives the _DDrDwgEvents callbacks (point and entity selection, redlining selection, mouse
 * move, down and up, and help) and forwards each one to the delegate field for that event. The
 * delegate fields are public, so a caller sets only the handlers it wants. A callback whose
 * delegate field is null does nothing. Apart from these fields, the class keeps no state between
 * callbacks.
 */
namespace DRDWG50Lib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented _DDrDwgEvents interface to COM, with no
    /// generated class interface, and FHidden hides the type in the type library.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class _DDrDwgEvents_SinkHelper : _DDrDwgEvents {
        
        /// <summary>
        /// The interface method of the same event name invokes this field, passing its arguments
        /// through unchanged and in the same order.
        /// </summary>
        public _DDrDwgEvents_SelectPointEventHandler m_SelectPointDelegate;
        
        public _DDrDwgEvents_SelectedRedLiningEventHandler m_SelectedRedLiningDelegate;
        
        public _DDrDwgEvents_SelectEntityEventHandler m_SelectEntityDelegate;
        
        public _DDrDwgEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        
        public _DDrDwgEvents_MouseDownEventHandler m_MouseDownDelegate;
        
        public _DDrDwgEvents_MouseUpEventHandler m_MouseUpDelegate;
        
        public _DDrDwgEvents_HelpEventHandler m_HelpDelegate;

        /// <summary>
        /// The constructor sets this to zero, and nothing in this class reads it.
        /// </summary>
        public int m_dwCookie;

        public void SelectPoint(int a, int b, int c) {
            if ((this.m_SelectPointDelegate != null)) {
                this.m_SelectPointDelegate(a, b, c);
                return;
            }
        }
        
        public void SelectedRedLining(short a) {
            if ((this.m_SelectedRedLiningDelegate != null)) {
                this.m_SelectedRedLiningDelegate(a);
                return;
            }
        }
        
        public void SelectEntity(short a) {
            if ((this.m_SelectEntityDelegate != null)) {
                this.m_SelectEntityDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// The two shorts and two ints are forwarded as they are, without being interpreted.
        /// </summary>
        public void MouseMove(short a, short b, int c, int d) {
            if ((this.m_MouseMoveDelegate != null)) {
                this.m_MouseMoveDelegate(a, b, c, d);
                return;
            }
        }
        
        public void MouseDown(short a, short b, int c, int d) {
            if ((this.m_MouseDownDelegate != null)) {
                this.m_MouseDownDelegate(a, b, c, d);
                return;
            }
        }
        
        public void MouseUp(short a, short b, int c, int d) {
            if ((this.m_MouseUpDelegate != null)) {
                this.m_MouseUpDelegate(a, b, c, d);
                return;
            }
        }
        
        public void Help(short a) {
            if ((this.m_HelpDelegate != null)) {
                this.m_HelpDelegate(a);
                return;
            }
        }
        
        /// <summary>
        /// Being internal, only code in this assembly can create a sink, and every event is dropped
        /// until its delegate is assigned.
        /// </summary>
        internal _DDrDwgEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_SelectPointDelegate = null;
            this.m_SelectedRedLiningDelegate = null;
            this.m_SelectEntityDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_HelpDelegate = null;
        }
    }
}
