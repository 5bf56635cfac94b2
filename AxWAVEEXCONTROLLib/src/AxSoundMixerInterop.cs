/*
 * Hosts a native sound mixer ActiveX control inside Windows Forms and exposes it as .NET
 * properties, a method and events. AxSoundMixer keeps the native object in the ocx field, which
 * AttachInterfaces sets. Each property getter, setter and AboutBox checks ocx for null, throws
 * InvalidActiveXStateException if it is missing, and otherwise forwards the call unchanged.
 * CreateSink, which needs ocx, connects an AxSoundMixerEventMulticaster to the native event
 * interface through a connection point cookie, and DetachSink cuts that connection. Native
 * callbacks reach the multicaster, which wraps their arguments and calls the parent's internal
 * Raise methods; those fire the public events with the AxSoundMixer as sender.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxWAVEEXCONTROLLib
{
    /// <summary>
    /// Carries the single argument of the native line-change callback to OnLineChange subscribers;
    /// lineID holds exactly the value the native control supplied.
    /// </summary>
    public class _ISoundMixerEvents_OnLineChangeEvent
    {

        public int lineID;

        public _ISoundMixerEvents_OnLineChangeEvent(int lineID)
        {
            this.lineID = lineID;
        }
    }

    /// <summary>
    /// Signature for OnLineChange handlers; sender is the AxSoundMixer rather than the multicaster,
    /// because the multicaster passes its parent as sender.
    /// </summary>
    public delegate void _ISoundMixerEvents_OnLineChangeEventHandler(object sender, _ISoundMixerEvents_OnLineChangeEvent e);

    /// <summary>
    /// Receives the native control's event callbacks by implementing _ISoundMixerEvents;
    /// ClassInterfaceType.None exposes no extra class interface to COM, so only the event interface
    /// is visible. Its only state is the parent, and it turns each callback into a Raise call on
    /// that parent.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxSoundMixerEventMulticaster : WAVEEXCONTROLLib._ISoundMixerEvents
    {

        /// <summary>
        /// Owning control whose Raise methods receive every forwarded event; set once in the
        /// constructor.
        /// </summary>
        private AxSoundMixer parent;

        public AxSoundMixerEventMulticaster(AxSoundMixer parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// The native event has no arguments, so a new empty EventArgs is created for each call.
        /// </summary>
        public virtual void OnControlChange()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnControlChange(parent, e);
        }



        /// <summary>
        /// Wraps lineID in an event object; for example, a callback with 3 reaches subscribers as
        /// e.lineID == 3.
        /// </summary>
        public virtual void OnLineChange(int lineID)
        {
            _ISoundMixerEvents_OnLineChangeEvent e = new _ISoundMixerEvents_OnLineChangeEvent(lineID);
            parent.RaiseOnOnLineChange(parent, e);
        }

    }


    /// <summary>
    /// DefaultEvent makes OnControlChange the handler the designer creates on double-click; the
    /// CLSID attribute and the base constructor string name the same COM class for AxHost to
    /// create.
    /// </summary>
    [DefaultEvent("OnControlChange")]
    [DesignTimeVisible(true)]
    [AxHost.ClsidAttribute("{697E4161-4CE4-44BC-B55F-1E9720093CB4}")]
    public class AxSoundMixer : AxHost
    {

        /// <summary>
        /// Native interface pointer; it is null until AttachInterfaces succeeds, and every member
        /// below refuses to run while it is null.
        /// </summary>
        private WAVEEXCONTROLLib.ISoundMixer ocx;

        /// <summary>
        /// Sink object created in CreateSink and handed to the connection point.
        /// </summary>
        private AxSoundMixerEventMulticaster eventMulticaster;

        /// <summary>
        /// Connection created in CreateSink and disconnected in DetachSink; it is not assigned if
        /// creating the connection throws.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Registers AboutBox as the about-box handler for AxHost; because AboutBox needs ocx,
        /// invoking it before the control is attached throws.
        /// </summary>
        public AxSoundMixer()
            : base("697E4161-4CE4-44BC-B55F-1E9720093CB4")
        {

            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        /// <summary>
        /// Fired with an empty EventArgs each time the native control reports a control change.
        /// </summary>
        public event System.EventHandler OnControlChange;


        public event _ISoundMixerEvents_OnLineChangeEventHandler OnLineChange;


        /// <summary>
        /// Browsable(false) hides this from the Properties window, and Hidden stops the designer
        /// from writing it into generated code; DispId(1) matches the native dispatch member. Like
        /// every property here, it throws InvalidActiveXStateException, naming itself and
        /// PropertyGet, when ocx is null, and otherwise returns the native value.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(1)]
        public virtual WAVEEXCONTROLLib.IEnumMixerDevices DeviceList
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DeviceList", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.DeviceList;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        [Browsable(false)]
        public virtual WAVEEXCONTROLLib.IEnumMixerControls PlaybackCtrls
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PlaybackCtrls", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.PlaybackCtrls;
            }
        }


        /// <summary>
        /// Browsable is not turned off, so this appears in the Properties window, but its value is
        /// still not serialized. The setter checks ocx like the getter, reports PropertySet
        /// instead, and passes value straight through without validation.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual string SelectDevice
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectDevice", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.SelectDevice;
            }
            set
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectDevice", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.SelectDevice = value;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [DispId(4)]
        public virtual WAVEEXCONTROLLib.IMixerControl SelectControl
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectControl", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.SelectControl;
            }
            set
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SelectControl", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.SelectControl = value;
            }
        }


        /// <summary>
        /// DispIds are not in declaration order (12 to 17 here, 5 to 9 further down); each must
        /// match its native member, so keep the numbers when moving properties around.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(12)]
        public virtual WAVEEXCONTROLLib.MIXER_COMPONENTTYPE Type
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Type", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Type;
            }
        }


        /// <summary>
        /// The float passes through unchanged; no range is checked here, so any limits come from
        /// the native control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(13)]
        public virtual float Balance
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Balance", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Balance;
            }
            set
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Balance", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Balance = value;
            }
        }


        /// <summary>
        /// Any int is forwarded as is; clamping or rejection, if any, happens on the native side.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(14)]
        public virtual int Volume
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Volume", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Volume;
            }
            set
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Volume", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Volume = value;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(15)]
        public virtual bool Mute
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Mute", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Mute;
            }
            set
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Mute", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Mute = value;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(16)]
        public virtual bool Selected
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Selected", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Selected;
            }
            set
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Selected", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.Selected = value;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(17)]
        [Browsable(false)]
        public virtual WAVEEXCONTROLLib.IEnumMixerControls RecordingCtrls
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RecordingCtrls", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.RecordingCtrls;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual int Channels
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Channels", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Channels;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        public virtual bool IsPlayback
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IsPlayback", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.IsPlayback;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        public virtual bool IsRecording
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IsRecording", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.IsRecording;
            }
        }


        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(9)]
        public virtual WAVEEXCONTROLLib.MIXER_FEATURE Feature
        {
            get
            {
                if ((object)ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Feature", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.Feature;
            }
        }


        /// <summary>
        /// Throws InvalidActiveXStateException of kind MethodInvoke when ocx is null; otherwise it
        /// forwards to the native AboutBox.
        /// </summary>
        public virtual void AboutBox()
        {

            if ((object)ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }

            ocx.AboutBox();
        }

        /// <summary>
        /// Passes ocx to ConnectionPointCookie, so it depends on AttachInterfaces having set ocx
        /// first. Any exception is caught and ignored; the connection is then not made, and
        /// OnControlChange and OnLineChange never fire.
        /// </summary>
        protected override void CreateSink()
        {
            // Create an instance of the Sink class and cookie it up to
            // the native control.
            //
            try
            {
                eventMulticaster = new AxSoundMixerEventMulticaster(this);
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(WAVEEXCONTROLLib._ISoundMixerEvents));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// If CreateSink never assigned cookie, this call throws and the catch turns detaching into
        /// a no-op.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                cookie.Disconnect();
            }
            catch
            {
            }
        }

        /// <summary>
        /// GetOcx returns the underlying native object, and the cast throws if that object lacks
        /// ISoundMixer. The catch then leaves ocx null, so every property and AboutBox throws
        /// InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {

                ocx = (WAVEEXCONTROLLib.ISoundMixer)this.GetOcx();
            }
            catch
            {
            }
        }


        /// <summary>
        /// Called by the multicaster; the null check skips firing when no handler is subscribed.
        /// </summary>
        internal void RaiseOnOnControlChange(object sender, System.EventArgs e)
        {
            if (OnControlChange != null)
            {
                OnControlChange(sender, e);
            }
        }


        /// <summary>
        /// Works like RaiseOnOnControlChange but hands the lineID wrapper to handlers unchanged.
        /// </summary>
        internal void RaiseOnOnLineChange(object sender, _ISoundMixerEvents_OnLineChangeEvent e)
        {
            if (OnLineChange != null)
            {
                OnLineChange(sender, e);
            }
        }

    }
}
