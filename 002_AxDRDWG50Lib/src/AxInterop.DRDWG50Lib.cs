/*
 * Bridges the DRDwg COM control's events into the .NET wrapper. The multicaster implements the
 * _DDrDwgEvents sink interface, and each callback packs its arguments into a matching event object
 * and hands it to the owning AxDrDwg's Raise method. The class interface attribute keeps COM from
 * seeing any interface besides the implemented sink.
 */
namespace AxDRDWG50Lib {

    /// <summary>
    /// Receives DRDwg control events.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxDrDwgEventMulticaster : DRDWG50Lib._DDrDwgEvents {
        /// <summary>
        /// Set only by the constructor. Every callback dereferences it, so a null parent throws
        /// NullReferenceException at the first event.
        /// </summary>
        private AxDrDwg parent;
        
        public AxDrDwgEventMulticaster(AxDrDwg parent) {
            this.parent = parent;
        }
        
        public virtual void SelectPoint(int lVPortNo, int x, int y) {
            _DDrDwgEvents_SelectPointEvent e = new _DDrDwgEvents_SelectPointEvent(lVPortNo, x, y);
            // The sender passed on is the parent control, not this multicaster, so handlers see
            // the control as the event source.
            this.parent.RaiseOnSelectPointEvent(parent, e);
        }
        
        public virtual void SelectedRedLining(short nIndex) {
            _DDrDwgEvents_SelectedRedLiningEvent e = new _DDrDwgEvents_SelectedRedLiningEvent(nIndex);
            this.parent.RaiseOnSelectedRedLining(parent, e);
        }

        public virtual void SelectEntity(short nEntity) {
            _DDrDwgEvents_SelectEntityEvent e = new _DDrDwgEvents_SelectEntityEvent(nEntity);
            this.parent.RaiseOnSelectEntity(parent, e);
        }

        public virtual void MouseMove(short button, short shift, int x, int y) {
            // Button, shift and coordinates are forwarded unchanged, in the same order the control
            // supplies them.
            _DDrDwgEvents_MouseMoveEvent e = new _DDrDwgEvents_MouseMoveEvent(button, shift, x, y);
            this.parent.RaiseOnMouseMoveEvent(parent, e);
        }
        
        public virtual void MouseDown(short button, short shift, int x, int y) {
            _DDrDwgEvents_MouseDownEvent e = new _DDrDwgEvents_MouseDownEvent(button, shift, x, y);
            this.parent.RaiseOnMouseDownEvent(parent, e);
        }
        
        public virtual void MouseUp(short button, short shift, int x, int y) {
            _DDrDwgEvents_MouseUpEvent e = new _DDrDwgEvents_MouseUpEvent(button, shift, x, y);
            this.parent.RaiseOnMouseUpEvent(parent, e);
        }
        
        public virtual void Help(short context) {
            _DDrDwgEvents_HelpEvent e = new _DDrDwgEvents_HelpEvent(context);
            this.parent.RaiseOnHelp(parent, e);
        }
    }
}
