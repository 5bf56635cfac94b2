/*
 * Wraps a COM spectrum-display control so that Windows Forms code can host it as a control, set
 * its colours, audio format and display options, hand it data to draw, and receive its mouse and
 * peak notifications as .NET events. AxSpectrumView keeps the COM interface in ocx, which
 * AttachInterfaces fills once the hosted instance exists; every wrapped member forwards through
 * that field. Notifications take the opposite path: the COM control calls
 * AxSpectrumViewEventMulticaster, which packs the arguments into an event object and calls the
 * matching Raise method on the owning AxSpectrumView. Warning 1591 (missing XML doc comment) is
 * switched off for the whole file and restored at the end.
 */
#pragma warning disable 1591

namespace AxSPECTRUMVIEWLib {
    
    
    /// <summary>
    /// The attributes show the control in the designer toolbox, make OnLButtonDown the event a
    /// designer wires up by default, and carry the class ID that AxHost uses to create the COM
    /// instance.
    /// </summary>
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    [System.ComponentModel.DefaultEventAttribute("OnLButtonDown")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{131fe04c-1d39-4205-ab75-5f9834e754a8}")]
    public class AxSpectrumView : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Stays null until AttachInterfaces succeeds; every custom member checks it first, so each
        /// call made before the control is created, or after that cast failed, throws
        /// InvalidActiveXStateException.
        /// </summary>
        private SPECTRUMVIEWLib.ISpectrumView ocx;
        
        /// <summary>
        /// Receives the COM events and forwards them to this control; it is created in CreateSink
        /// and kept alive here for as long as the connection lasts.
        /// </summary>
        private AxSpectrumViewEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Holds the link between the event sink and the control's connection point; DetachSink
        /// uses it to break that link.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Passing the class ID to the AxHost base lets it create the COM instance when the
        /// control's handle is made, not here.
        /// </summary>
        public AxSpectrumView() : 
                base("131fe04c-1d39-4205-ab75-5f9834e754a8") {
            // Registers AboutBox as the handler AxHost calls when the designer offers its About
            // command.
            SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(AboutBox));
        }
        
        /// <summary>
        /// The control stores colours as unsigned OLE colour values, so each access converts
        /// between those and System.Drawing.Color. DesignerSerializationVisibility.Hidden keeps the
        /// value out of designer-written code, so it must be set at run time after the control is
        /// created.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("System.UInt32")]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual System.Drawing.Color LinesColor {
            get {
                // Passing the property name and access kind lets the exception message say exactly
                // which member was used too early.
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LinesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // An OLE colour keeps red in its low byte, so an OLE value of 255 comes back as
                // Color.Red (255, 0, 0).
                return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.LinesColor);
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LinesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The conversion runs the other way: Color.Red becomes the OLE value 255 before it
                // reaches the control.
                this.ocx.LinesColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Converts and forwards the same way as LinesColor, and likewise throws while the COM
        /// instance is missing.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("System.UInt32")]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual System.Drawing.Color AreaColor {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AreaColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.AreaColor);
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AreaColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AreaColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// The enum value passes through unchanged; its members are defined by the COM type
        /// library, not by this wrapper.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual SPECTRUMVIEWLib.GRAPY_DISPLAY GraphDisplayOption {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GraphDisplayOption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GraphDisplayOption;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GraphDisplayOption", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GraphDisplayOption = value;
            }
        }
        
        /// <summary>
        /// Forwards the integer unchanged, with no range check on this side; the control decides
        /// which values it accepts.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual int SampleRate {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SampleRate", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SampleRate;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SampleRate", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SampleRate = value;
            }
        }
        
        /// <summary>
        /// Unchecked pass-through like SampleRate.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual int BitsPerSample {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BitsPerSample", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BitsPerSample;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BitsPerSample", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BitsPerSample = value;
            }
        }
        
        /// <summary>
        /// Write-only and hidden from the property grid, so it can only be set in code; the object
        /// is passed to the control as is.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.BrowsableAttribute(false)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual object Source {
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Source", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Source = value;
            }
        }
        
        /// <summary>
        /// Pass-through of the control's own enum; it throws when the COM instance is missing.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual SPECTRUMVIEWLib.CHANNEL_OPT Channel {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Channel", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Channel;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Channel", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Channel = value;
            }
        }
        
        /// <summary>
        /// Pass-through of the control's own enum; it throws when the COM instance is missing.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual SPECTRUMVIEWLib.INDICATOR_RANGE IndicatorRange {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IndicatorRange", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IndicatorRange;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IndicatorRange", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.IndicatorRange = value;
            }
        }
        
        /// <summary>
        /// Unlike the custom properties, this override never throws while the COM instance is
        /// missing; it falls back to the value held by the base Control.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("System.UInt32")]
        [System.ComponentModel.BrowsableAttribute(true)]
        [System.Runtime.InteropServices.DispIdAttribute(-501)]
        public override System.Drawing.Color BackColor {
            get {
                // PropsValid guards against reading from the control while AxHost does not
                // consider its properties usable; in that case the base value is returned.
                if (((this.ocx != null) 
                            && this.PropsValid())) {
                    return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.BackColor);
                }
                // Returns the last value the setter stored in the base, or the inherited default
                // if none was set.
                return base.BackColor;
            }
            set {
                // The base is written first so that the value survives even when ocx is still
                // null, and the getter can return it until the control exists.
                base.BackColor = value;
                if ((this.ocx != null)) {
                    this.ocx.BackColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
                }
            }
        }
        
        /// <summary>
        /// Reads and writes the same way as BackColor: it falls back to the base value and never
        /// throws while the COM instance is missing.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("System.UInt32")]
        [System.ComponentModel.BrowsableAttribute(true)]
        [System.Runtime.InteropServices.DispIdAttribute(-513)]
        public override System.Drawing.Color ForeColor {
            get {
                if (((this.ocx != null) 
                            && this.PropsValid())) {
                    return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.ForeColor);
                }
                return base.ForeColor;
            }
            set {
                base.ForeColor = value;
                if ((this.ocx != null)) {
                    this.ocx.ForeColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
                }
            }
        }
        
        /// <summary>
        /// Plain string pass-through; an empty or null string goes to the control unchanged.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual string ReserveProp3 {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReserveProp3", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ReserveProp3;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReserveProp3", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ReserveProp3 = value;
            }
        }
        
        /// <summary>
        /// Converts between Color and an OLE colour the same way as LinesColor.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.ComAliasNameAttribute("System.UInt32")]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual System.Drawing.Color TextColor {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TextColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return System.Windows.Forms.AxHost.GetColorFromOleColor(this.ocx.TextColor);
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TextColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.TextColor = System.Windows.Forms.AxHost.GetOleColorFromColor(value);
            }
        }
        
        /// <summary>
        /// Read-only; the answer comes straight from the control on each call and is not cached
        /// here.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual bool IsSourceReady {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsSourceReady", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsSourceReady;
            }
        }

        /// <summary>
        /// These events fire only after CreateSink has connected the multicaster; if that
        /// connection fails they are never raised.
        /// </summary>
        public event _ISpectrumViewEvents_OnLButtonDownEventHandler OnLButtonDown;
        
        public event _ISpectrumViewEvents_OnLButtonUpEventHandler OnLButtonUp;
        
        public event _ISpectrumViewEvents_OnMouseMoveEventHandler OnMouseMove;
        
        public event _ISpectrumViewEvents_OnRButtonDownEventHandler OnRButtonDown;
        
        public event _ISpectrumViewEvents_OnRButtonUpEventHandler OnRButtonUp;
        
        /// <summary>
        /// Carries the single float value the control reports, wrapped in
        /// _ISpectrumViewEvents_OnPeakEvent.
        /// </summary>
        public event _ISpectrumViewEvents_OnPeakEventHandler OnPeak;

        /// <summary>
        /// The argument is typed as object so the COM layer can marshal it as a variant; the int
        /// result is whatever the control returns and is passed back unchanged.
        /// </summary>
        public virtual int Draw(object freqArray) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Draw", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.Draw(freqArray);
            return returnValue;
        }
        
        /// <summary>
        /// Same pattern as Draw: it throws while the COM instance is missing and otherwise returns
        /// the control's int result.
        /// </summary>
        public virtual int DrawEx(object waveBuffer) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("DrawEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            int returnValue = this.ocx.DrawEx(waveBuffer);
            return returnValue;
        }
        
        /// <summary>
        /// Forwards directly to the control; it throws InvalidActiveXStateException before the
        /// control is created.
        /// </summary>
        public virtual void Clear() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Clear", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Clear();
        }
        
        /// <summary>
        /// The float value goes to the control without any conversion or range check here.
        /// </summary>
        public virtual void SetIndicatorVolume(float volumedB) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetIndicatorVolume", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetIndicatorVolume(volumedB);
        }
        
        /// <summary>
        /// Also used through the delegate registered in the constructor, so the designer's About
        /// command throws while no COM instance exists.
        /// </summary>
        public virtual void AboutBox() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }
        
        /// <summary>
        /// AxHost calls this while bringing up the control; it relies on ocx already being set by
        /// AttachInterfaces. Any failure is caught and dropped, which leaves the control usable but
        /// with no events raised.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxSpectrumViewEventMulticaster(this);
                // Connects the multicaster to the control's connection point for
                // _ISpectrumViewEvents; if ocx is null or the interface is not offered, the
                // constructor throws and the catch below swallows it.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(SPECTRUMVIEWLib._ISpectrumViewEvents));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Breaks the event connection when AxHost tears down the sink; the catch also absorbs the
        /// null cookie left when CreateSink failed.
        /// </summary>
        protected override void DetachSink() {
            try {
                // After this call the multicaster receives no further notifications, so none of
                // the events fire.
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Fetches the COM instance that AxHost created and casts it to the interface the wrapper
        /// needs.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                // If the object does not support ISpectrumView, the cast throws, the catch
                // swallows it, and ocx stays null; every custom member will then throw.
                this.ocx = ((SPECTRUMVIEWLib.ISpectrumView)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Called only by the multicaster; the null check skips the call when no handler is
        /// subscribed, since invoking a null delegate would throw.
        /// </summary>
        internal void RaiseOnOnLButtonDown(object sender, _ISpectrumViewEvents_OnLButtonDownEvent e) {
            if ((this.OnLButtonDown != null)) {
                this.OnLButtonDown(sender, e);
            }
        }
        
        internal void RaiseOnOnLButtonUp(object sender, _ISpectrumViewEvents_OnLButtonUpEvent e) {
            if ((this.OnLButtonUp != null)) {
                this.OnLButtonUp(sender, e);
            }
        }
        
        internal void RaiseOnOnMouseMove(object sender, _ISpectrumViewEvents_OnMouseMoveEvent e) {
            if ((this.OnMouseMove != null)) {
                this.OnMouseMove(sender, e);
            }
        }
        
        internal void RaiseOnOnRButtonDown(object sender, _ISpectrumViewEvents_OnRButtonDownEvent e) {
            if ((this.OnRButtonDown != null)) {
                this.OnRButtonDown(sender, e);
            }
        }
        
        internal void RaiseOnOnRButtonUp(object sender, _ISpectrumViewEvents_OnRButtonUpEvent e) {
            if ((this.OnRButtonUp != null)) {
                this.OnRButtonUp(sender, e);
            }
        }
        
        /// <summary>
        /// Same pattern for the peak event: it does nothing when no handler is attached.
        /// </summary>
        internal void RaiseOnOnPeak(object sender, _ISpectrumViewEvents_OnPeakEvent e) {
            if ((this.OnPeak != null)) {
                this.OnPeak(sender, e);
            }
        }
    }

    /// <summary>
    /// Holds the arguments of a left-button-down notification exactly as the control sent them; the
    /// fields are public and can be changed by handlers.
    /// </summary>
    public class _ISpectrumViewEvents_OnLButtonDownEvent {
        public int xPos;
        public int yPos;
        /// <summary>
        /// Passed through from the control without interpretation.
        /// </summary>
        public int wParam;
        public _ISpectrumViewEvents_OnLButtonDownEvent(int xPos, int yPos, int wParam) {
            this.xPos = xPos;
            this.yPos = yPos;
            this.wParam = wParam;
        }
    }
    public class _ISpectrumViewEvents_OnLButtonUpEvent {
        public int xPos;
        public int yPos;
        public int wParam;
        public _ISpectrumViewEvents_OnLButtonUpEvent(int xPos, int yPos, int wParam) {
            this.xPos = xPos;
            this.yPos = yPos;
            this.wParam = wParam;
        }
    }
    public class _ISpectrumViewEvents_OnMouseMoveEvent {
        public int xPos;
        public int yPos;
        public int wParam;
        public _ISpectrumViewEvents_OnMouseMoveEvent(int xPos, int yPos, int wParam) {
            this.xPos = xPos;
            this.yPos = yPos;
            this.wParam = wParam;
        }
    }
    public class _ISpectrumViewEvents_OnRButtonDownEvent {
        public int xPos;
        public int yPos;
        public int wParam;
        public _ISpectrumViewEvents_OnRButtonDownEvent(int xPos, int yPos, int wParam) {
            this.xPos = xPos;
            this.yPos = yPos;
            this.wParam = wParam;
        }
    }
    public class _ISpectrumViewEvents_OnRButtonUpEvent {
        public int xPos;
        public int yPos;
        public int wParam;
        public _ISpectrumViewEvents_OnRButtonUpEvent(int xPos, int yPos, int wParam) {
            this.xPos = xPos;
            this.yPos = yPos;
            this.wParam = wParam;
        }
    }
    /// <summary>
    /// Carries the one float argument of the peak notification.
    /// </summary>
    public class _ISpectrumViewEvents_OnPeakEvent {
        public float value;
        public _ISpectrumViewEvents_OnPeakEvent(float value) {
            this.value = value;
        }
    }
    /// <summary>
    /// ClassInterfaceType.None makes COM see this object only through the _ISpectrumViewEvents
    /// interface it implements, which is the interface the connection point asks for.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxSpectrumViewEventMulticaster : SPECTRUMVIEWLib._ISpectrumViewEvents {
        
        /// <summary>
        /// Set once in the constructor; every notification is forwarded to this control, which is
        /// also reported as the sender.
        /// </summary>
        private AxSpectrumView parent;
        
        public AxSpectrumViewEventMulticaster(AxSpectrumView parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// The COM control calls this; it copies the three arguments into a new event object and
        /// raises the matching event on the parent. The other mouse handlers below work the same
        /// way.
        /// </summary>
        public virtual void OnLButtonDown(int xPos, int yPos, int wParam) {
            _ISpectrumViewEvents_OnLButtonDownEvent e = new _ISpectrumViewEvents_OnLButtonDownEvent(xPos, yPos, wParam);
            this.parent.RaiseOnOnLButtonDown(this.parent, e);
        }
        
        public virtual void OnLButtonUp(int xPos, int yPos, int wParam) {
            _ISpectrumViewEvents_OnLButtonUpEvent e = new _ISpectrumViewEvents_OnLButtonUpEvent(xPos, yPos, wParam);
            this.parent.RaiseOnOnLButtonUp(this.parent, e);
        }
        
        public virtual void OnMouseMove(int xPos, int yPos, int wParam) {
            _ISpectrumViewEvents_OnMouseMoveEvent e = new _ISpectrumViewEvents_OnMouseMoveEvent(xPos, yPos, wParam);
            this.parent.RaiseOnOnMouseMove(this.parent, e);
        }
        
        public virtual void OnRButtonDown(int xPos, int yPos, int wParam) {
            _ISpectrumViewEvents_OnRButtonDownEvent e = new _ISpectrumViewEvents_OnRButtonDownEvent(xPos, yPos, wParam);
            this.parent.RaiseOnOnRButtonDown(this.parent, e);
        }
        
        public virtual void OnRButtonUp(int xPos, int yPos, int wParam) {
            _ISpectrumViewEvents_OnRButtonUpEvent e = new _ISpectrumViewEvents_OnRButtonUpEvent(xPos, yPos, wParam);
            this.parent.RaiseOnOnRButtonUp(this.parent, e);
        }
        
        /// <summary>
        /// Wraps the float in an event object and raises OnPeak on the parent with the parent as
        /// sender.
        /// </summary>
        public virtual void OnPeak(float value) {
            _ISpectrumViewEvents_OnPeakEvent e = new _ISpectrumViewEvents_OnPeakEvent(value);
            this.parent.RaiseOnOnPeak(this.parent, e);
        }
    }
    /// <summary>
    /// Every handler signature takes the sender, which the multicaster always sets to the
    /// AxSpectrumView, and the event object that holds that notification's arguments.
    /// </summary>
    public delegate void _ISpectrumViewEvents_OnLButtonDownEventHandler(object sender, _ISpectrumViewEvents_OnLButtonDownEvent e);
    public delegate void _ISpectrumViewEvents_OnLButtonUpEventHandler(object sender, _ISpectrumViewEvents_OnLButtonUpEvent e);
    public delegate void _ISpectrumViewEvents_OnMouseMoveEventHandler(object sender, _ISpectrumViewEvents_OnMouseMoveEvent e);
    public delegate void _ISpectrumViewEvents_OnPeakEventHandler(object sender, _ISpectrumViewEvents_OnPeakEvent e);
    public delegate void _ISpectrumViewEvents_OnRButtonDownEventHandler(object sender, _ISpectrumViewEvents_OnRButtonDownEvent e);
    public delegate void _ISpectrumViewEvents_OnRButtonUpEventHandler(object sender, _ISpectrumViewEvents_OnRButtonUpEvent e);
}

#pragma warning restore 1591
