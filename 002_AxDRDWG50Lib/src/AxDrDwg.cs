/*
 * Hosts a COM ActiveX control as a Windows Forms control by deriving from AxHost, and exposes the
 * control's 40 properties, its methods and seven events as ordinary .NET members. The AxHost base
 * class drives the lifecycle through three overrides: AttachInterfaces stores the control's
 * _DDrDwg interface in ocx, CreateSink connects an AxDrDwgEventMulticaster to the control's
 * _DDrDwgEvents connection point, and DetachSink releases that connection. Every public property
 * accessor and method first checks ocx and throws InvalidActiveXStateException while it is null.
 * It then forwards its arguments to the control and returns the control's result unchanged, except
 * that the two Color properties convert to and from OLE color values. Events run the other way:
 * each of the seven internal Raise methods invokes the matching public event with the sender and
 * argument object it was given.
 */
namespace AxDRDWG50Lib
{
    /// <summary>
    /// Adapter class for the DRDWG50Lib.DrDwg class
    /// </summary>
    [System.ComponentModel.DefaultEvent("SelectPointEvent")]
    [System.ComponentModel.DesignTimeVisible(true)]
    [System.Windows.Forms.AxHost.ClsidAttribute("{678422c7-2a9d-11d1-8687-0020afed864d}")]
    public class AxDrDwg : System.Windows.Forms.AxHost
    {
        /// <summary>
        /// Typed COM interface of the hosted control. It is null from construction until
        /// AttachInterfaces succeeds, and every wrapper member below tests it before use. A failed
        /// or not yet run attach therefore shows up as InvalidActiveXStateException rather than as
        /// a NullReferenceException from inside a call.
        /// </summary>
        private DRDWG50Lib._DDrDwg ocx = null;

        /// <summary>
        /// Sink object handed to the connection point in CreateSink. It is constructed with a
        /// reference to this control, which gives it access to the internal Raise methods. Keeping
        /// it in a field keeps it referenced for as long as this wrapper lives.
        /// </summary>
        private AxDrDwgEventMulticaster eventMulticaster;

        /// <summary>
        /// Handle for the event connection made in CreateSink and released in DetachSink. It stays
        /// null if CreateSink never ran or threw before the assignment; DetachSink's Disconnect
        /// call then throws, and that exception is caught there.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Passes the control's class id to AxHost, which creates the COM object from it; the
        /// string matches the one in ClsidAttribute above, apart from the braces.
        /// </summary>
        public AxDrDwg() :
                base("678422c7-2a9d-11d1-8687-0020afed864d")
        {
            // Registers AboutBox as the base class's about-box callback, so an about-box request
            // from AxHost lands in the method below, which itself throws while ocx is null.
            SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(this.AboutBox));
        }

        /// <summary>
        /// Creates connection point.
        /// </summary>
        protected override void CreateSink()
        {
            // Create an instance of the Multicaster object
            // and give it the reference to the calling OCX
            //
            try
            {
                // Order matters here: the multicaster must exist before the cookie, because the
                // cookie constructor subscribes it to _DDrDwgEvents with ocx as the event source,
                // and that in turn relies on AttachInterfaces having already assigned ocx. Any
                // exception from either step is caught below and discarded. This method then
                // returns normally, and no control event reaches the public events of this
                // wrapper.
                eventMulticaster = new AxDrDwgEventMulticaster(this);

                // Connect the multicaster to the event source of the ActiveX control
                //
                cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(DRDWG50Lib._DDrDwgEvents));
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Detaches connection point.
        /// </summary>
        protected override void DetachSink()
        {
            // Disconnect ends the subscription made in CreateSink. If cookie is still null, the
            // resulting exception is caught and discarded along with any other failure, so no
            // exception ever propagates out of this method.
            try
            {
                // Disconnect the cookie
                //
                cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Attaches the control's interface.
        /// </summary>
        protected override void AttachInterfaces()
        {
            // GetOcx returns the underlying COM object, and the cast throws if that object does
            // not implement _DDrDwg. Such a failure is swallowed and ocx stays null, so every
            // property and method below then throws InvalidActiveXStateException instead of
            // reaching the control.
            try
            {
                // Get a reference to the ActiveX conrols default interface:
                ocx = (DRDWG50Lib._DDrDwg)this.GetOcx();

            }
            catch (System.Exception)
            {
            }
        }

		#region DrDwg Properties 
		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		[System.Runtime.InteropServices.DispId(1)]
		public virtual System.String DrawingName
		{
			// Each read asks the control afresh and the wrapper caches nothing, so the value is
			// the control's current one. DesignerSerializationVisibility.Hidden keeps the Windows
			// Forms designer from writing this property, or any other in this region, into
			// generated code, so values have to be assigned from code at run time.
			get
			{
				// The literal passed to the exception matches the property name, and
				// ActiveXInvokeKind records whether a get or a set failed. Renaming the property
				// leaves these strings stale unless both accessors are edited by hand.
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawingName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DrawingName;
			}
			set
			{
				// The setter uses the same guard with PropertySet. A value assigned before the
				// control is attached is not kept anywhere for later; the assignment simply
				// throws.
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawingName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// The string is forwarded unchanged, null and empty included. No trimming, path
				// checking or other validation happens on this side.
				ocx.DrawingName = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(2)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.String ColorUICaption
		{
			// String pass-through with DispId 2. As with DrawingName, a read while ocx is null
			// throws rather than returning null or an empty string.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColorUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ColorUICaption;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ColorUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded as is; any rule on length or content is left to the control.
				ocx.ColorUICaption = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(3)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Int16 EnableMenu
		{
			// Declared as Int16 rather than Boolean, keeping the control's own type. The getter
			// can therefore report any value in -32768..32767, and callers should not assume only
			// 0 and 1.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableMenu", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableMenu;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableMenu", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// No cast happens here. A caller holding an int must cast it, and an unchecked
				// (short)40000 wraps to -25536, which is the value the control then receives.
				ocx.EnableMenu = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(4)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.String LTypeUICaption
		{
			// String pass-through with DispId 4. Getter and setter each repeat the ocx check, so
			// neither can reach the control before AttachInterfaces has succeeded.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LTypeUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LTypeUICaption;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LTypeUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged to the control's property of the same name.
				ocx.LTypeUICaption = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(5)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.String LayerUICaption
		{
			// String pass-through with DispId 5; the wrapper adds nothing beyond the
			// attached-state check.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LayerUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LayerUICaption;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LayerUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// A null string is handed to the interop layer unchanged.
				ocx.LayerUICaption = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual System.String VPointUICaption
		{
			// String pass-through with DispId 6, hidden from designer serialization like every
			// property in this region.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VPointUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.VPointUICaption;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("VPointUICaption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Written straight to the control. A later read returns whatever the control then
				// reports, because the wrapper keeps no record of what was assigned here.
				ocx.VPointUICaption = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual System.Int16 EnableRightClickMenu
		{
			// Int16 value kept at the control's native width (DispId 7). Values other than 0 and 1
			// pass through untouched in both directions.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableRightClickMenu", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableRightClickMenu;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableRightClickMenu", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Assigned without any range check.
				ocx.EnableRightClickMenu = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(8)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Int16 EnableMainMenu
		{
			// Int16 pass-through with DispId 8, following the same check-then-forward pattern as
			// EnableMenu.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableMainMenu", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableMainMenu;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableMainMenu", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged.
				ocx.EnableMainMenu = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(9)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Boolean DrawVPortRect
		{
			// Boolean pass-through with DispId 9; each read returns the control's live value.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawVPortRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DrawVPortRect;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawVPortRect", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded to the control. Assigning the value it already has still makes the COM
				// call, since the wrapper keeps no copy to compare against.
				ocx.DrawVPortRect = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(10)]
        public virtual System.Boolean DrawUCSIcon
		{
			// Boolean pass-through with DispId 10.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawUCSIcon", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DrawUCSIcon;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawUCSIcon", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Each assignment is one call across the COM boundary; nothing is batched or
				// deferred.
				ocx.DrawUCSIcon = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(11)]
        public virtual System.Boolean SaveRedlineOnExit
		{
			// Boolean pass-through with DispId 11. Reading it before attachment throws with
			// PropertyGet as the invoke kind.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveRedlineOnExit", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SaveRedlineOnExit;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveRedlineOnExit", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged. The SaveRedline method below does not read this wrapper
				// property; each goes to the control on its own.
				ocx.SaveRedlineOnExit = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(12)]
        public virtual System.Boolean OpenWithRedline
		{
			// Boolean pass-through with DispId 12.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("OpenWithRedline", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OpenWithRedline;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("OpenWithRedline", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded on its own. The wrapper does not coordinate it with EnableRedlining or
				// any other property, so each is set by a separate call.
				ocx.OpenWithRedline = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(13)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Int16 Units
		{
			// Int16 pass-through with DispId 13. The wrapper defines no enumeration for its
			// values, so callers work with the raw numbers the control uses.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Units", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Units;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Units", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Any Int16 is accepted and forwarded.
				ocx.Units = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(14)]
        public virtual System.Boolean EnableRedlining
		{
			// Boolean pass-through with DispId 14.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableRedlining", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableRedlining;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableRedlining", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// The wrapper stores nothing for this property. The redline methods below see only
				// what the control itself keeps.
				ocx.EnableRedlining = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(15)]
        public virtual System.Boolean EnableLtscale
		{
			// Boolean pass-through with DispId 15. It shares part of its name with Ltscale below,
			// but the wrapper links the two in no way.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableLtscale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableLtscale;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableLtscale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged.
				ocx.EnableLtscale = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(16)]
        public virtual System.Double Ltscale
		{
			// The only Double property in the region (DispId 16). The value is returned exactly as
			// the control reports it.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Ltscale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Ltscale;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Ltscale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// NaN, infinities, zero and negative values are all forwarded; any range rule
				// belongs to the control.
				ocx.Ltscale = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(17)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Boolean EnableAboutBox
		{
			// Boolean pass-through with DispId 17. The wrapper's AboutBox method does not consult
			// it and makes its call whenever ocx is set.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableAboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableAboutBox;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableAboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged.
				ocx.EnableAboutBox = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(18)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.String LogoName
		{
			// String pass-through with DispId 18.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogoName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LogoName;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LogoName", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded without checking that the string refers to anything that exists.
				ocx.LogoName = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(19)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Int16 EnableHelp
		{
			// Int16 pass-through with DispId 19, kept at Int16 like EnableMenu,
			// EnableRightClickMenu and EnableMainMenu.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableHelp", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableHelp;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableHelp", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged. Nothing in this wrapper ties it to the Help event declared
				// below.
				ocx.EnableHelp = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(20)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Boolean QtextMode
		{
			// Boolean pass-through with DispId 20.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("QtextMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.QtextMode;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("QtextMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged.
				ocx.QtextMode = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(21)]
        public virtual System.Int32 LeftMargin
		{
			// Int32 pass-through with DispId 21. The four margin properties are independent, and
			// the wrapper never checks that left and right, or top and bottom, fit together.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LeftMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LeftMargin;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LeftMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Any Int32, negative included, is forwarded.
				ocx.LeftMargin = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(22)]
        public virtual System.Int32 RightMargin
		{
			// Int32 pass-through with DispId 22.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RightMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.RightMargin;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RightMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded without a range check.
				ocx.RightMargin = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(23)]
        public virtual System.Int32 TopMargin
		{
			// Int32 pass-through with DispId 23.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TopMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.TopMargin;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TopMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.TopMargin = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(24)]
        public virtual System.Int32 BottomMargin
		{
			// Int32 pass-through with DispId 24.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BottomMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.BottomMargin;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BottomMargin", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Setting all four margins takes four separate COM calls. If one of them throws,
				// margins already set stay set, because nothing here rolls them back.
				ocx.BottomMargin = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(25)]
        public virtual System.Boolean EnableFitToPaper
		{
			// Boolean pass-through with DispId 25.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableFitToPaper", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableFitToPaper;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableFitToPaper", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableFitToPaper = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(26)]
        public virtual System.Int32 PrintingScale
		{
			// Int32 pass-through with DispId 26. The wrapper does not relate it to
			// EnableFitToPaper.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrintingScale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PrintingScale;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrintingScale", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded without a range check, zero and negative included.
				ocx.PrintingScale = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(27)]
        public virtual System.Boolean EnableBWPrint
		{
			// Boolean pass-through with DispId 27.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableBWPrint", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableBWPrint;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableBWPrint", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableBWPrint = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(28)]
        public virtual System.String FileShxPath
		{
			// String pass-through with DispId 28. This wrapper forwards it separately from
			// DefShxPath and never relates the two.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FileShxPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.FileShxPath;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FileShxPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// The path string is passed on as given, with no existence check or normalisation
				// here.
				ocx.FileShxPath = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        [System.Runtime.InteropServices.DispId(29)]
        public virtual System.Drawing.Color FileBackColor
		{
			// ComAliasName marks the COM-side type as an unsigned 32-bit value. On this side it is
			// exposed as System.Drawing.Color and converted in both accessors.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FileBackColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				// GetColorFromOleColor reads an OLE color laid out as 0x00BBGGRR: 0x000000FF comes
				// back as red (255, 0, 0), and 0x00FF0000 comes back as blue.
				return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.FileBackColor);
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FileBackColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// GetOleColorFromColor packs in the other direction and drops the alpha channel,
				// so a half-transparent red is sent as 0x000000FF. A system color such as
				// SystemColors.Window becomes an index with the top bit set (0x80000005) rather
				// than an RGB value.
				ocx.FileBackColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(30)]
        public virtual System.Int16 CurrentMode
		{
			// Int16 pass-through with DispId 30; the wrapper gives no meaning to particular
			// values.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.CurrentMode;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CurrentMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged. Nothing in this wrapper raises any of the events below as a
				// result.
				ocx.CurrentMode = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(31)]
        public virtual System.Int16 OpeningMode
		{
			// Int16 pass-through with DispId 31. As far as this wrapper is concerned it is
			// independent of CurrentMode.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("OpeningMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OpeningMode;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("OpeningMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded without a range check.
				ocx.OpeningMode = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(32)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.String DrawingFileType
		{
			// String pass-through with DispId 32.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawingFileType", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DrawingFileType;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawingFileType", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged; the wrapper never parses or compares it.
				ocx.DrawingFileType = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(33)]
        public virtual System.String DefShxPath
		{
			// String pass-through with DispId 33.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefShxPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DefShxPath;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefShxPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded as given; no path handling happens here.
				ocx.DefShxPath = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(34)]
        public virtual System.String XRefPath
		{
			// String pass-through with DispId 34.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("XRefPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XRefPath;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("XRefPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged, null included.
				ocx.XRefPath = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(35)]
        public virtual System.String RedlineDir
		{
			// String pass-through with DispId 35. The wrapper sets it independently of
			// UseRedlineDir.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedlineDir", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.RedlineDir;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedlineDir", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded without checking whether the directory exists.
				ocx.RedlineDir = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(36)]
        public virtual System.Boolean EnableWarning
		{
			// Boolean pass-through with DispId 36.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableWarning", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableWarning;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableWarning", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.EnableWarning = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
		[System.Runtime.InteropServices.DispId(37)]
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        public virtual System.Int16 UseRedlineDir
		{
			// Int16 pass-through with DispId 37. Values other than 0 and 1 are forwarded exactly
			// as given.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UseRedlineDir", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.UseRedlineDir;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("UseRedlineDir", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				ocx.UseRedlineDir = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasName("System.UInt32")]
        [System.Runtime.InteropServices.DispId(38)]
        public virtual System.Drawing.Color DefBackColor
		{
			// The second Color property (DispId 38). It is converted exactly like FileBackColor;
			// see the worked values there.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefBackColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return System.Windows.Forms.AxHost.GetColorFromOleColor(ocx.DefBackColor);
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DefBackColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Alpha is dropped here too: Color.FromArgb(0, 255, 0, 0) and Color.Red both
				// produce 0x000000FF.
				ocx.DefBackColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(39)]
        public virtual System.Int16 LineWidth
		{
			// Int16 pass-through with DispId 39.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LineWidth;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LineWidth", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded without a range check, so zero and negative widths are passed on.
				ocx.LineWidth = value;
			}
		}

		/// <summary>
        /// Gets/sets property value.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(40)]
        public virtual System.Boolean EnableBWView
		{
			// The last property in the region (DispId 40). It is a Boolean pass-through that this
			// wrapper keeps separate from the BWDisplay method.
			get
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableBWView", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.EnableBWView;
			}
			set
			{
				if (ocx == null)
					throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableBWView", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
				// Forwarded unchanged.
				ocx.EnableBWView = value;
			}
		}
        #endregion 

        #region DrDwg Events

        /// <summary>
        /// Subscribing to these public events is the only way to observe the control's events
        /// through this wrapper, and nothing arrives unless CreateSink connected the sink.
        /// DefaultEvent names this event, so double-clicking the control in the designer generates
        /// a handler for it.
        /// </summary>
        public event _DDrDwgEvents_SelectPointEventHandler SelectPointEvent;

        /// <summary>
        /// Raised only through RaiseOnSelectedRedLining below.
        /// </summary>
        public event _DDrDwgEvents_SelectedRedLiningEventHandler SelectedRedLining;

        /// <summary>
        /// Raised only through RaiseOnSelectEntity below.
        /// </summary>
        public event _DDrDwgEvents_SelectEntityEventHandler SelectEntity;

        /// <summary>
        /// Raised only through RaiseOnMouseMoveEvent below.
        /// </summary>
        public event _DDrDwgEvents_MouseMoveEventHandler MouseMoveEvent;

        /// <summary>
        /// Raised only through RaiseOnMouseDownEvent below.
        /// </summary>
        public event _DDrDwgEvents_MouseDownEventHandler MouseDownEvent;

        /// <summary>
        /// Raised only through RaiseOnMouseUpEvent below.
        /// </summary>
        public event _DDrDwgEvents_MouseUpEventHandler MouseUpEvent;

        /// <summary>
        /// Unlike the other six events, this one has no Event suffix; its raising method is
        /// RaiseOnHelp.
        /// </summary>
        public event _DDrDwgEvents_HelpEventHandler Help;

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnSelectPointEvent(object sender, _DDrDwgEvents_SelectPointEvent e)
        {
            // With no subscribers the event field is null and the call is skipped. Otherwise every
            // attached handler runs synchronously on the calling thread, in subscription order. An
            // exception from a handler propagates back to whoever called this method.
            if (SelectPointEvent != null)
                SelectPointEvent(sender, e);
        }

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnSelectedRedLining(object sender, _DDrDwgEvents_SelectedRedLiningEvent e)
        {
            // sender is passed through as given rather than replaced with this control, so
            // handlers see whatever object the caller supplies.
            if (SelectedRedLining != null)
                SelectedRedLining(sender, e);
        }

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnSelectEntity(object sender, _DDrDwgEvents_SelectEntityEvent e)
        {
            // The null check skips the call when nothing is subscribed, instead of throwing
            // NullReferenceException.
            if (SelectEntity != null)
                SelectEntity(sender, e);
        }

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnMouseMoveEvent(object sender, _DDrDwgEvents_MouseMoveEvent e)
        {
            // Handlers run synchronously, so time spent in them delays whoever called this method.
            if (MouseMoveEvent != null)
                MouseMoveEvent(sender, e);
        }

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnMouseDownEvent(object sender, _DDrDwgEvents_MouseDownEvent e)
        {
            // Same null-guarded pattern; the argument object is handed on without change.
            if (MouseDownEvent != null)
                MouseDownEvent(sender, e);
        }

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnMouseUpEvent(object sender, _DDrDwgEvents_MouseUpEvent e)
        {
            // Same null-guarded pattern as RaiseOnMouseDownEvent.
            if (MouseUpEvent != null)
                MouseUpEvent(sender, e);
        }

        /// <summary>
        /// Raises event to container.
        /// </summary>
        internal void RaiseOnHelp(object sender, _DDrDwgEvents_HelpEvent e)
        {
            // Same null-guarded pattern; with no subscriber, nothing happens.
            if (Help != null)
                Help(sender, e);
        }

        #endregion

        #region DrDwg Methods

        /// <summary>
        /// Both names go to the control unchanged, and its Int16 status comes back unchanged. The
        /// wrapper neither validates names nor interprets results, and this holds for every
        /// Int16-returning method below.
        /// </summary>
        public virtual System.Int16 RenameRedliningView(System.String szOldName, System.String szNewName)
        {
            // Every method in this region shares this guard. While ocx is null the call fails fast
            // with the method name and MethodInvoke as the kind, and no COM call is attempted.
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RenameRedliningView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            // Holding the result in _retVal before returning it changes nothing about the value
            // returned.
            System.Int16 _retVal = ocx.RenameRedliningView(szOldName, szNewName);
            return _retVal;
        }

        /// <summary>
        /// The coordinates are Int16, so each must lie in -32768..32767. Both strings are forwarded
        /// without checks.
        /// </summary>
        public virtual System.Int16 AddHyperlink(System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2, System.String pszLinkText, System.String pszLinkLocn)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddHyperlink", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddHyperlink(x1, y1, x2, y2, pszLinkText, pszLinkLocn);
            return _retVal;
        }

        /// <summary>
        /// nIndex is forwarded unchecked; the wrapper does not compare it with GetHyperlinkCount.
        /// </summary>
        public virtual System.Int16 DeleteHyperlink(System.Int16 nIndex)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DeleteHyperlink", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DeleteHyperlink(nIndex);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments; the Int16 result is the control's status.
        /// </summary>
        public virtual System.Int16 DeleteAllHyperlinks()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DeleteAllHyperlinks", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DeleteAllHyperlinks();
            return _retVal;
        }

        /// <summary>
        /// The count is whatever the control reports at the moment of the call. Nothing is cached,
        /// so re-reading after AddHyperlink or DeleteHyperlink gives the control's current count.
        /// </summary>
        public virtual System.Int16 GetHyperlinkCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetHyperlinkCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetHyperlinkCount();
            return _retVal;
        }

        /// <summary>
        /// Read live from the control, just as GetHyperlinkCount is.
        /// </summary>
        public virtual System.Int16 GetRedliningViewCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetRedliningViewCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetRedliningViewCount();
            return _retVal;
        }

        /// <summary>
        /// szViewName is passed by reference: its current value goes in, and whatever the control
        /// leaves there is what the caller sees afterwards. Check the returned status before
        /// trusting it.
        /// </summary>
        public virtual System.Int16 GetRedliningViewName(System.Int16 nIndex, ref System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetRedliningViewName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetRedliningViewName(nIndex, ref szViewName);
            return _retVal;
        }

        /// <summary>
        /// Looks a view up by name. The Int16 result is returned as is, so a not-found result is
        /// whatever value the control uses.
        /// </summary>
        public virtual System.Int16 GetRedliningViewIndex(System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetRedliningViewIndex", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetRedliningViewIndex(szViewName);
            return _retVal;
        }

        /// <summary>
        /// Takes the same arguments as AddHyperlink, in the same order, with nIndex added in front.
        /// </summary>
        public virtual System.Int16 ModifyHyperlink(System.Int16 nIndex, System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2, System.String pszLinkText, System.String pszLinkLocn)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyHyperlink", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyHyperlink(nIndex, x1, y1, x2, y2, pszLinkText, pszLinkLocn);
            return _retVal;
        }

        /// <summary>
        /// The file path is forwarded unchanged; the wrapper neither creates directories nor checks
        /// the extension.
        /// </summary>
        public virtual System.Int16 SaveAsMetafile(System.String lpszMetaFile)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveAsMetafile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SaveAsMetafile(lpszMetaFile);
            return _retVal;
        }

        /// <summary>
        /// No state is kept here, so calling this, or HideRedlining, twice simply repeats the COM
        /// call.
        /// </summary>
        public virtual System.Int16 ShowRedlining()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowRedlining", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ShowRedlining();
            return _retVal;
        }

        /// <summary>
        /// Counterpart of ShowRedlining, with the same argument-free pass-through.
        /// </summary>
        public virtual System.Int16 HideRedlining()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HideRedlining", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.HideRedlining();
            return _retVal;
        }

        /// <summary>
        /// bWPrint and orientation are forwarded as given, with orientation as a raw Int16.
        /// </summary>
        public virtual System.Int16 PrinterSetup(System.Boolean bWPrint, System.Int16 orientation)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrinterSetup", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.PrinterSetup(bWPrint, orientation);
            return _retVal;
        }

        /// <summary>
        /// hDC, x, y, w and h are forwarded as Int32 values without conversion.
        /// </summary>
        public virtual System.Int16 PrintEmbeded(System.Int32 hDC, System.Int32 x, System.Int32 y, System.Int32 w, System.Int32 h)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrintEmbeded", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.PrintEmbeded(hDC, x, y, w, h);
            return _retVal;
        }

        /// <summary>
        /// Four arguments are forwarded: a drawing file name, width and height as Int32, and an
        /// output file name. Neither path is checked here.
        /// </summary>
        public virtual System.Int16 SaveAsBMPFile(System.String szDWGFileName, System.Int32 width, System.Int32 height, System.String szBMPFileName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveAsBMPFile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SaveAsBMPFile(szDWGFileName, width, height, szBMPFileName);
            return _retVal;
        }

        /// <summary>
        /// Takes the same first three arguments as SaveAsBMPFile, without the output file name.
        /// </summary>
        public virtual System.Int16 DrawOnClipboard(System.String szDWGFileName, System.Int32 width, System.Int32 height)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawOnClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DrawOnClipboard(szDWGFileName, width, height);
            return _retVal;
        }

        /// <summary>
        /// The Boolean is forwarded; this method is separate from the EnableBWView property.
        /// </summary>
        public virtual System.Int16 BWDisplay(System.Boolean bBWFlag)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BWDisplay", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.BWDisplay(bBWFlag);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments and returns the control's status.
        /// </summary>
        public virtual System.Int16 StopRedlining()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopRedlining", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.StopRedlining();
            return _retVal;
        }

        /// <summary>
        /// The Boolean flag is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 ShowPrintDlg(System.Boolean bPrintDlgDisplay)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowPrintDlg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ShowPrintDlg(bPrintDlgDisplay);
            return _retVal;
        }

        /// <summary>
        /// subMenuID is a String here but an Int16 in HideMenuItem below. Each method forwards its
        /// own type, and this wrapper has no conversion between the two.
        /// </summary>
        public virtual System.Int16 ShowMenuItem(System.String subMenuID, System.Boolean flag)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowMenuItem", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ShowMenuItem(subMenuID, flag);
            return _retVal;
        }

        /// <summary>
        /// Takes subMenuID as Int16; ShowMenuItem above takes the string form.
        /// </summary>
        public virtual System.Int16 HideMenuItem(System.Int16 subMenuID)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HideMenuItem", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.HideMenuItem(subMenuID);
            return _retVal;
        }

        /// <summary>
        /// The only method in this region that returns void, so there is no status code to inspect.
        /// It is also reached through the about-box delegate set in the constructor, and that path
        /// throws too while ocx is null.
        /// </summary>
        public virtual void AboutBox()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            ocx.AboutBox();
        }

        /// <summary>
        /// nVPortNo is an Int32 viewport number forwarded as is. Every Zoom method in this class
        /// takes an Int32 viewport as its first argument.
        /// </summary>
        public virtual System.Int16 ZoomIn(System.Int32 nVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomIn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomIn(nVPortNo);
            return _retVal;
        }

        /// <summary>
        /// Mirror of ZoomIn, with the same Int32 viewport argument.
        /// </summary>
        public virtual System.Int16 ZoomOut(System.Int32 nVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomOut", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomOut(nVPortNo);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments; paired by name with StopRedLiningSelection, though no state linking
        /// the two is kept here.
        /// </summary>
        public virtual System.Int16 StartRedLiningSelection()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartRedLiningSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.StartRedLiningSelection();
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments and returns the control's status.
        /// </summary>
        public virtual System.Int16 StopRedLiningSelection()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopRedLiningSelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.StopRedLiningSelection();
            return _retVal;
        }

        /// <summary>
        /// lColor is a raw Int32 and does not go through the OLE color conversion used by
        /// FileBackColor, so the caller supplies the packed value directly.
        /// </summary>
        public virtual System.Int16 ModifyRedLiningColor(System.Int16 nIndex, System.Int32 lColor)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedLiningColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedLiningColor(nIndex, lColor);
            return _retVal;
        }

        /// <summary>
        /// Takes the same raw Int32 color as ModifyRedLiningColor, without an index.
        /// </summary>
        public virtual System.Int16 SetRedLiningColor(System.Int32 lColor)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetRedLiningColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetRedLiningColor(lColor);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments and returns the control's status.
        /// </summary>
        public virtual System.Int16 StopEntitySelection()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StopEntitySelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.StopEntitySelection();
            return _retVal;
        }

        /// <summary>
        /// nSelection is a raw Int16, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 StartEntitySelection(System.Int16 nSelection)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartEntitySelection", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.StartEntitySelection(nSelection);
            return _retVal;
        }

        /// <summary>
        /// Five values are passed by reference: layerNo, lineType, color, thickness and elevation
        /// go in with their current values and are read back after the call. The color here is a
        /// raw Int32, not a System.Drawing.Color.
        /// </summary>
        public virtual System.Int16 GetEntityAttributes(System.Int16 nIndex, ref System.Int16 layerNo, ref System.Int16 lineType, ref System.Int32 color, ref System.Double thickness, ref System.Double elevation)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetEntityAttributes", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetEntityAttributes(nIndex, ref layerNo, ref lineType, ref color, ref thickness, ref elevation);
            return _retVal;
        }

        /// <summary>
        /// Setter counterpart of GetEntityAttributes, taking the same five values by value.
        /// </summary>
        public virtual System.Int16 SetEntityAttributes(System.Int16 nIndex, System.Int16 layerNo, System.Int16 lineType, System.Int32 color, System.Double thickness, System.Double elevation)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetEntityAttributes", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetEntityAttributes(nIndex, layerNo, lineType, color, thickness, elevation);
            return _retVal;
        }

        /// <summary>
        /// The four bounds come back through ref parameters; check the status before using them.
        /// </summary>
        public virtual System.Int16 GetLimits(ref System.Double minX, ref System.Double minY, ref System.Double maxX, ref System.Double maxY)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLimits", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetLimits(ref minX, ref minY, ref maxX, ref maxY);
            return _retVal;
        }

        /// <summary>
        /// There is no check that minX &lt;= maxX or minY &lt;= maxY; the values reach the control
        /// in the order given.
        /// </summary>
        public virtual System.Int16 SetLimits(System.Double minX, System.Double minY, System.Double maxX, System.Double maxY)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLimits", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetLimits(minX, minY, maxX, maxY);
            return _retVal;
        }

        /// <summary>
        /// The Int32 viewport number is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 ZoomAll(System.Int32 lVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomAll(lVPortNo);
            return _retVal;
        }

        /// <summary>
        /// sVersion is filled in through its ref parameter; no version string is parsed here.
        /// </summary>
        public virtual System.Int16 GetDrawingVersion(ref System.String sVersion)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDrawingVersion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetDrawingVersion(ref sVersion);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments and returns the control's status.
        /// </summary>
        public virtual System.Int16 DeleteAllRedlining()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DeleteAllRedlining", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DeleteAllRedlining();
            return _retVal;
        }

        /// <summary>
        /// x, y and z are passed by reference and read back after the call. This wrapper method
        /// does not raise SelectPointEvent.
        /// </summary>
        public virtual System.Int16 SelectPoint(ref System.Double x, ref System.Double y, ref System.Double z)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SelectPoint", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SelectPoint(ref x, ref y, ref z);
            return _retVal;
        }

        /// <summary>
        /// nCount, x and y are forwarded unchanged. x and y are single Int16 variables passed by
        /// reference, and the wrapper does not relate nCount to them in any way.
        /// </summary>
        public virtual System.Int16 AddRedLeader(System.Int16 nCount, ref System.Int16 x, ref System.Int16 y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedLeader", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedLeader(nCount, ref x, ref y);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedLeader, with nIndex in front.
        /// </summary>
        public virtual System.Int16 ModifyRedLeader(System.Int16 nIndex, System.Int16 nCount, ref System.Int16 x, ref System.Int16 y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedLeader", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedLeader(nIndex, nCount, ref x, ref y);
            return _retVal;
        }

        /// <summary>
        /// readTime and drawTime come back through their ref parameters; the Int16 result is the
        /// control's status.
        /// </summary>
        public virtual System.Int16 GoodTimes(ref System.Double readTime, ref System.Double drawTime)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GoodTimes", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GoodTimes(ref readTime, ref drawTime);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments; this method does not read the SaveRedlineOnExit property.
        /// </summary>
        public virtual System.Int16 SaveRedline()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SaveRedline", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SaveRedline();
            return _retVal;
        }

        /// <summary>
        /// The Int16 corner coordinates are forwarded without ordering or range checks.
        /// </summary>
        public virtual System.Int16 AddRedHighlight(System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedHighlight", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedHighlight(x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Same corners as AddRedHighlight, plus the index of the item to change.
        /// </summary>
        public virtual System.Int16 ModifyRedHighlight(System.Int16 nIndex, System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedHighlight", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedHighlight(nIndex, x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Two file names are forwarded unchanged. drawingName here is only a parameter and does
        /// not touch the wrapper's DrawingName property.
        /// </summary>
        public virtual System.Int16 MakePreviewBmp(System.String drawingName, System.String bmpFile)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MakePreviewBmp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.MakePreviewBmp(drawingName, bmpFile);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments; compare PrintVport below for the per-viewport form.
        /// </summary>
        public virtual System.Int16 Print()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Print", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.Print();
            return _retVal;
        }

        /// <summary>
        /// vPortNo is Int16 here, whereas GetActiveVPort returns Int32. Passing that result
        /// requires a cast, and an unchecked (short)40000 becomes -25536.
        /// </summary>
        public virtual System.Int16 PrintVport(System.Int16 vPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PrintVport", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.PrintVport(vPortNo);
            return _retVal;
        }

        /// <summary>
        /// bandType is a raw Int16, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 StartRubberBand(System.Int16 bandType)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StartRubberBand", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.StartRubberBand(bandType);
            return _retVal;
        }

        /// <summary>
        /// blockIndex is forwarded unchecked; GetBlockCount gives the control's current count.
        /// </summary>
        public virtual System.Int16 ShowBlock(System.Int16 blockIndex, System.Boolean show)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ShowBlock", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ShowBlock(blockIndex, show);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedLeader: nCount, plus single Int16 x and y passed by
        /// reference.
        /// </summary>
        public virtual System.Int16 AddRedFreehandCloud(System.Int16 nCount, ref System.Int16 x, ref System.Int16 y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedFreehandCloud", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedFreehandCloud(nCount, ref x, ref y);
            return _retVal;
        }

        /// <summary>
        /// Same shape as ModifyRedLeader: nIndex, nCount and Int16 x and y by reference.
        /// </summary>
        public virtual System.Int16 ModifyRedFreehandCloud(System.Int16 nIndex, System.Int16 nCount, ref System.Int16 x, ref System.Int16 y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedFreehandCloud", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedFreehandCloud(nIndex, nCount, ref x, ref y);
            return _retVal;
        }

        /// <summary>
        /// nVPortNo is Int32 here. The view name goes through unchanged, and any rule about
        /// duplicate names is left to the control.
        /// </summary>
        public virtual System.Int16 CreateRedliningView(System.Int32 nVPortNo, System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateRedliningView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.CreateRedliningView(nVPortNo, szViewName);
            return _retVal;
        }

        /// <summary>
        /// The view name is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 DisplayRedliningView(System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DisplayRedliningView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DisplayRedliningView(szViewName);
            return _retVal;
        }

        /// <summary>
        /// The view name is forwarded unchanged; GetRedliningViewCount can be read again
        /// afterwards.
        /// </summary>
        public virtual System.Int16 RemoveRedliningView(System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RemoveRedliningView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.RemoveRedliningView(szViewName);
            return _retVal;
        }

        /// <summary>
        /// dScale is forwarded as a Double without checks, so zero, negative or NaN values reach
        /// the control unchanged.
        /// </summary>
        public virtual System.Int16 ZoomScale(System.Int32 lVPortNo, System.Double dScale)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomScale", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomScale(lVPortNo, dScale);
            return _retVal;
        }

        /// <summary>
        /// The window corners are Double, unlike the Int16 coordinates of the redline methods, and
        /// are forwarded without reordering.
        /// </summary>
        public virtual System.Int16 ZoomWindow(System.Int32 vPortNo, System.Double x1, System.Double y1, System.Double x2, System.Double y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomWindow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomWindow(vPortNo, x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Returns Int32, one of three methods here whose result is not Int16; the value comes
        /// straight from the control.
        /// </summary>
        public virtual System.Int32 GetActiveVPort()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetActiveVPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int32 _retVal = ocx.GetActiveVPort();
            return _retVal;
        }

        /// <summary>
        /// Int32 count, read live from the control.
        /// </summary>
        public virtual System.Int32 GetMVPortCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetMVPortCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int32 _retVal = ocx.GetMVPortCount();
            return _retVal;
        }

        /// <summary>
        /// Int32 count, read live and independently of GetMVPortCount.
        /// </summary>
        public virtual System.Int32 GetVPortCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetVPortCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int32 _retVal = ocx.GetVPortCount();
            return _retVal;
        }

        /// <summary>
        /// Int16 endpoints. Values above 32767 must be cast by the caller and wrap to negative
        /// numbers.
        /// </summary>
        public virtual System.Int16 AddRedLine(System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedLine", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedLine(x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Centre and radius are Int16; a zero or negative radius is forwarded like any other
        /// value.
        /// </summary>
        public virtual System.Int16 AddRedCircle(System.Int16 x, System.Int16 y, System.Int16 nRadius)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedCircle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedCircle(x, y, nRadius);
            return _retVal;
        }

        /// <summary>
        /// The two Int16 corners are forwarded without ordering checks.
        /// </summary>
        public virtual System.Int16 AddRedBox(System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedBox(x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedCircle.
        /// </summary>
        public virtual System.Int16 AddRedCloud(System.Int16 x, System.Int16 y, System.Int16 nRadius)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedCloud", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedCloud(x, y, nRadius);
            return _retVal;
        }

        /// <summary>
        /// The text, the font name and an Int32 height are forwarded with two Int16 corners; the
        /// height is Int32 while the coordinates are Int16.
        /// </summary>
        public virtual System.Int16 AddRedText(System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2, System.String pszText, System.String szFontName, System.Int32 height)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedText", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedText(x1, y1, x2, y2, pszText, szFontName, height);
            return _retVal;
        }

        /// <summary>
        /// Same corners as AddRedLine, preceded by nIndex.
        /// </summary>
        public virtual System.Int16 ModifyRedLine(System.Int16 nIndex, System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedLine", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedLine(nIndex, x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedPolyLine, with nIndex in front.
        /// </summary>
        public virtual System.Int16 ModifyRedPolyLine(System.Int16 nIndex, System.Int16 nCount, ref System.Int16 x, ref System.Int16 y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedPolyLine", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedPolyLine(nIndex, nCount, ref x, ref y);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedCircle, with nIndex in front.
        /// </summary>
        public virtual System.Int16 ModifyRedCircle(System.Int16 nIndex, System.Int16 x, System.Int16 y, System.Int16 nRadius)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedCircle", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedCircle(nIndex, x, y, nRadius);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedCloud, with nIndex in front.
        /// </summary>
        public virtual System.Int16 ModifyRedCloud(System.Int16 nIndex, System.Int16 x, System.Int16 y, System.Int16 nRadius)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedCloud", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedCloud(nIndex, x, y, nRadius);
            return _retVal;
        }

        /// <summary>
        /// Same argument shape as AddRedBox, with nIndex in front.
        /// </summary>
        public virtual System.Int16 ModifyRedBox(System.Int16 nIndex, System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedBox(nIndex, x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Same arguments as AddRedText, with nIndex in front.
        /// </summary>
        public virtual System.Int16 ModifyRedText(System.Int16 nIndex, System.Int16 x1, System.Int16 y1, System.Int16 x2, System.Int16 y2, System.String pszText, System.String szFontName, System.Int32 height)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ModifyRedText", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ModifyRedText(nIndex, x1, y1, x2, y2, pszText, szFontName, height);
            return _retVal;
        }

        /// <summary>
        /// nIndex is forwarded unchecked; GetRedlineCount gives the control's current count.
        /// </summary>
        public virtual System.Int16 DeleteRedline(System.Int16 nIndex)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DeleteRedline", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DeleteRedline(nIndex);
            return _retVal;
        }

        /// <summary>
        /// nIndex is forwarded unchanged; only the Int16 status comes back.
        /// </summary>
        public virtual System.Int16 EnumerateRedline(System.Int16 nIndex)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnumerateRedline", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.EnumerateRedline(nIndex);
            return _retVal;
        }

        /// <summary>
        /// nCount, x and y are forwarded unchanged, with x and y as single Int16 variables passed
        /// by reference.
        /// </summary>
        public virtual System.Int16 AddRedPolyLine(System.Int16 nCount, ref System.Int16 x, ref System.Int16 y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AddRedPolyLine", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.AddRedPolyLine(nCount, ref x, ref y);
            return _retVal;
        }

        /// <summary>
        /// Int32 viewport plus a view name, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 CreateNamedView(System.Int32 nVPortNo, System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateNamedView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.CreateNamedView(nVPortNo, szViewName);
            return _retVal;
        }

        /// <summary>
        /// The view name is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 RemoveNamedView(System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RemoveNamedView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.RemoveNamedView(szViewName);
            return _retVal;
        }

        /// <summary>
        /// Takes Int32, matching what GetActiveVPort returns, so a value read there can be passed
        /// back without a cast.
        /// </summary>
        public virtual System.Int16 SetActiveVPort(System.Int32 lVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetActiveVPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetActiveVPort(lVPortNo);
            return _retVal;
        }

        /// <summary>
        /// Int32 viewport plus a view name, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 DisplayNamedView(System.Int32 lVPortNo, System.String szViewName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DisplayNamedView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.DisplayNamedView(lVPortNo, szViewName);
            return _retVal;
        }

        /// <summary>
        /// The Int32 corners are forwarded as given.
        /// </summary>
        public virtual System.Int16 CopyToClipboard(System.Int32 x1, System.Int32 y1, System.Int32 x2, System.Int32 y2)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CopyToClipboard", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.CopyToClipboard(x1, y1, x2, y2);
            return _retVal;
        }

        /// <summary>
        /// Int16 count, read live from the control.
        /// </summary>
        public virtual System.Int16 GetBlockCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetBlockCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetBlockCount();
            return _retVal;
        }

        /// <summary>
        /// szBlkName comes back through its ref parameter; nIndex is forwarded unchecked.
        /// </summary>
        public virtual System.Int16 GetBlockName(System.Int16 nIndex, ref System.String szBlkName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetBlockName", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetBlockName(nIndex, ref szBlkName);
            return _retVal;
        }

        /// <summary>
        /// Int16 count, read live from the control.
        /// </summary>
        public virtual System.Int16 GetRedlineCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetRedlineCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetRedlineCount();
            return _retVal;
        }

        /// <summary>
        /// Two outputs come back: dDistance through a Double ref and pszDistance through a String
        /// ref. The viewport number and four coordinates go in by value.
        /// </summary>
        public virtual System.Int16 MeasureDistance(System.Int32 lVPortNo, System.Double x1, System.Double y1, System.Double x2, System.Double y2, ref System.Double dDistance, ref System.String pszDistance)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MeasureDistance", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.MeasureDistance(lVPortNo, x1, y1, x2, y2, ref dDistance, ref pszDistance);
            return _retVal;
        }

        /// <summary>
        /// The Int32 viewport number goes in, and the mode comes back as the Int16 return value.
        /// </summary>
        public virtual System.Int16 GetPerspectiveMode(System.Int32 nVPort)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetPerspectiveMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetPerspectiveMode(nVPort);
            return _retVal;
        }

        /// <summary>
        /// bMode is a raw Int16, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 SetPerspectiveMode(System.Int32 nVPort, System.Int16 bMode)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetPerspectiveMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetPerspectiveMode(nVPort, bMode);
            return _retVal;
        }

        /// <summary>
        /// Int16 count, read live from the control.
        /// </summary>
        public virtual System.Int16 GetLTypeCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLTypeCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetLTypeCount();
            return _retVal;
        }

        /// <summary>
        /// The Int32 viewport number is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 ZoomPrevious(System.Int32 nVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomPrevious", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomPrevious(nVPortNo);
            return _retVal;
        }

        /// <summary>
        /// Int16 count, read live from the control.
        /// </summary>
        public virtual System.Int16 GetLayerCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLayerCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetLayerCount();
            return _retVal;
        }

        /// <summary>
        /// layerNo goes in by value, while the name, color, lineType and visible come back through
        /// ref parameters; visible is an Int16 rather than a Boolean.
        /// </summary>
        public virtual System.Int16 GetLayerInfo(System.Int16 layerNo, ref System.String layerName, ref System.Int32 color, ref System.Int16 lineType, ref System.Int16 visible)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLayerInfo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetLayerInfo(layerNo, ref layerName, ref color, ref lineType, ref visible);
            return _retVal;
        }

        /// <summary>
        /// ltypeName comes back through its ref parameter; index is forwarded unchecked.
        /// </summary>
        public virtual System.Int16 GetLineTypeInfo(System.Int16 index, ref System.String ltypeName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLineTypeInfo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetLineTypeInfo(index, ref ltypeName);
            return _retVal;
        }

        /// <summary>
        /// Int16 count, read live from the control.
        /// </summary>
        public virtual System.Int16 GetStyleCount()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStyleCount", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetStyleCount();
            return _retVal;
        }

        /// <summary>
        /// styleName and fileName both come back through ref parameters.
        /// </summary>
        public virtual System.Int16 GetStyleInfo(System.Int16 index, ref System.String styleName, ref System.String fileName)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStyleInfo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetStyleInfo(index, ref styleName, ref fileName);
            return _retVal;
        }

        /// <summary>
        /// The mode comes back as the Int16 return value.
        /// </summary>
        public virtual System.Int16 GetTileMode()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetTileMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetTileMode();
            return _retVal;
        }

        /// <summary>
        /// The three coordinates come back through ref parameters for the Int32 viewport given.
        /// </summary>
        public virtual System.Int16 GetViewPoint(System.Int32 vPortNo, ref System.Double vPointX, ref System.Double vPointY, ref System.Double vPointZ)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetViewPoint", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetViewPoint(vPortNo, ref vPointX, ref vPointY, ref vPointZ);
            return _retVal;
        }

        /// <summary>
        /// nVPortNo is Int16 here, unlike the Int32 viewport of most methods, so values from
        /// GetActiveVPort need a cast. The four extents come back by reference.
        /// </summary>
        public virtual System.Int16 GetVPortExtents(System.Int16 nVPortNo, ref System.Double dExtMinX, ref System.Double dExtMinY, ref System.Double dExtMaxX, ref System.Double dExtMaxY)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetVPortExtents", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.GetVPortExtents(nVPortNo, ref dExtMinX, ref dExtMinY, ref dExtMaxX, ref dExtMaxY);
            return _retVal;
        }

        /// <summary>
        /// nVPortNo is Int16, as in GetVPortExtents; x and y are forwarded as Double.
        /// </summary>
        public virtual System.Int16 Pan(System.Int16 nVPortNo, System.Double x, System.Double y)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Pan", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.Pan(nVPortNo, x, y);
            return _retVal;
        }

        /// <summary>
        /// Takes no arguments and returns the control's status.
        /// </summary>
        public virtual System.Int16 ReDraw()
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReDraw", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ReDraw();
            return _retVal;
        }

        /// <summary>
        /// The Int32 viewport number is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 RestoreVPort(System.Int32 nVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RestoreVPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.RestoreVPort(nVPortNo);
            return _retVal;
        }

        /// <summary>
        /// fillMode is a raw Int16, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 SetFillMode(System.Int16 fillMode)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetFillMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetFillMode(fillMode);
            return _retVal;
        }

        /// <summary>
        /// Setter counterpart of GetLayerInfo, without the name; lColor is a raw Int32.
        /// </summary>
        public virtual System.Int16 SetLayerInfo(System.Int16 nLayerNo, System.Int32 lColor, System.Int16 nLineType, System.Int16 nVisible)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLayerInfo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetLayerInfo(nLayerNo, lColor, nLineType, nVisible);
            return _retVal;
        }

        /// <summary>
        /// nTileMode is a raw Int16, forwarded unchanged.
        /// </summary>
        public virtual System.Int16 SetTileMode(System.Int16 nTileMode)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetTileMode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetTileMode(nTileMode);
            return _retVal;
        }

        /// <summary>
        /// Setter counterpart of GetViewPoint, taking the three coordinates by value.
        /// </summary>
        public virtual System.Int16 SetViewPoint(System.Int32 vPortNo, System.Double vPointX, System.Double vPointY, System.Double vPointZ)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetViewPoint", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.SetViewPoint(vPortNo, vPointX, vPointY, vPointZ);
            return _retVal;
        }

        /// <summary>
        /// The Int32 viewport number is forwarded unchanged.
        /// </summary>
        public virtual System.Int16 ZoomExtents(System.Int32 lVPortNo)
        {
            if (ocx == null)
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ZoomExtents", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke); 

            System.Int16 _retVal = ocx.ZoomExtents(lVPortNo);
            return _retVal;
        }
        #endregion
    }
}
