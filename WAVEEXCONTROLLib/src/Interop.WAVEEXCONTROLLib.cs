/*
 * Bridges events from COM connection points to .NET delegates for two event interfaces, and
 * declares a channel enum and an imported collection interface for mixer controls. Each event
 * provider treats its source object as an IConnectionPointContainer and looks up one outgoing
 * interface's connection point on the first add. For every add it creates a fresh sink helper,
 * advises it, keeps the returned cookie and stores the helper in a list. The source then calls the
 * helper's interface methods, and the helper forwards each call only to the delegate field that
 * was set on it. Remove methods search that list under a lock on the provider and unadvise the
 * matched helper. When the last helper is gone they release the connection point, so the next add
 * starts over.
 */
namespace WAVEEXCONTROLLib {
    using System;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    /// <summary>
    /// Receives calls on the mixer events interface from the COM source and forwards them to
    /// delegates. ClassInterfaceType.None means COM sees only the implemented interface and no
    /// automatic class interface. Each instance gets one delegate field set by the add method that
    /// created it, so calls for the other event reach a null field and are dropped.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _ISoundMixerEvents_SinkHelper : _ISoundMixerEvents {
        
        /// <summary>
        /// Set only by add_OnControlChange. remove_OnControlChange matches helpers on this field
        /// with Delegate.Equals, so a different delegate instance wrapping the same method and
        /// target still matches.
        /// </summary>
        public _ISoundMixerEvents_OnControlChangeEventHandler m_OnControlChangeDelegate;
        
        /// <summary>
        /// Set only by add_OnLineChange, and stays null in helpers made for control changes.
        /// </summary>
        public _ISoundMixerEvents_OnLineChangeEventHandler m_OnLineChangeDelegate;
        
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this helper. Remove methods pass it to
        /// Unadvise to cut exactly this connection. It stays 0 until Advise returns.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The null check makes this a no-op on helpers made for line changes, and during the short
        /// gap after Advise and before the delegate is assigned.
        /// </summary>
        public void OnControlChange() {
            if ((this.m_OnControlChangeDelegate != null)) {
                this.m_OnControlChangeDelegate();
            }
        }
        
        /// <summary>
        /// Passes lLineData to the delegate unchanged; its meaning is set by the source.
        /// </summary>
        public void OnLineChange(int lLineData) {
            if ((this.m_OnLineChangeDelegate != null)) {
                this.m_OnLineChangeDelegate(lLineData);
            }
        }
        
        /// <summary>
        /// Internal, so only code in this assembly creates helpers. All fields start cleared and
        /// are filled in by an add method after Advise succeeds.
        /// </summary>
        internal _ISoundMixerEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnControlChangeDelegate = null;
            this.m_OnLineChangeDelegate = null;
        }
    }
    
    internal sealed partial class _ISoundMixerEvents_EventProvider : _ISoundMixerEvents_Event, IDisposable {
        
        /// <summary>
        /// The event source, cast in the constructor; only Init uses it, to look up the connection
        /// point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Every helper currently advised, one per successful add. It is null before the first add
        /// and after the last helper is removed. Init recreates it together with m_ConnectionPoint,
        /// and the lock on this guards both.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Connection point for the mixer events interface. A null value doubles as the
        /// not-initialized flag that the add methods test before calling Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point by a fixed interface ID and starts an empty helper list.
        /// It runs only from add methods that hold the lock, whenever m_ConnectionPoint is null.
        /// FindConnectionPoint reports failure as an exception, which is thrown before either field
        /// changes.
        /// </summary>
        private void Init() {
            IConnectionPoint pCP = null;
            // Interface ID of the outgoing events interface, given as the 16 bytes the
            // Guid(byte[]) constructor takes.
            Guid tmp = new Guid(new byte[] {0x6a,0x98,0xcc,0x74,0xa2,0x42,0x47,0x4c,0x97,0xe9,0x4b,0xdd,0x3e,0x35,0x3f,0x3c});
            // The COM signature takes the interface ID by reference; the value is only read.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes one handler by giving it its own helper and its own Advise connection. Adding
        /// the same handler twice makes two helpers, both called on every event, and needs two
        /// removes. The whole body runs under the lock on this, so Init, Advise and the list update
        /// cannot interleave with another add or remove.
        /// </summary>
        public void add_OnControlChange(_ISoundMixerEvents_OnControlChangeEventHandler newSink) {
            _ISoundMixerEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                // The ref overload sets lockTaken only once the monitor is held, so finally exits
                // only a lock that was actually taken.
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // The field is null both before the first add and after the last remove released
                // it. In either case Init rebuilds the connection point and the list.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _ISoundMixerEvents_SinkHelper();
                cookie = 0;
                // Advise runs before the delegate is assigned, so an event arriving in between
                // reaches a null delegate and is dropped. If Advise throws, the helper never
                // enters the list.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                // The cookie is the only handle remove has for this connection.
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnControlChangeDelegate = newSink;
                // A helper is listed only after Advise succeeded, so every listed helper has a
                // valid cookie.
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Scans the list from the front and unadvises only the first helper whose control-change
        /// delegate equals eventSink. A null list, an empty list or a handler that was never added
        /// leaves everything as it is. Example with helpers [A: control h1, B: line h2]: removing
        /// h1 matches A at index 0, removes it and unadvises its cookie. Because count was 2, the
        /// connection point stays for B.
        /// </summary>
        public void remove_OnControlChange(_ISoundMixerEvents_OnControlChangeEventHandler eventSink) {
            int count;
            int index;
            _ISoundMixerEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    // count is read before RemoveAt, so the release test below still includes the
                    // removed helper; a value of 1 means the list is now empty.
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_ISoundMixerEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // Helpers made for line changes have a null delegate here and are
                            // skipped.
                            if (((sinkHelper.m_OnControlChangeDelegate != null) 
                                        && sinkHelper.m_OnControlChangeDelegate.Equals(eventSink))) {
                                // The loop breaks right after RemoveAt, so it never reads an index
                                // shifted by the removal.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Tells the source to stop calling this helper, identified by its
                                // stored cookie.
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Reached only when the removed helper was the last one. The
                                // runtime wrapper for the connection point is released and both
                                // fields are nulled, so the next add calls Init and queries the
                                // container again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            // Without a match, the scan ends after visiting count items.
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Same sequence as add_OnControlChange, but the new helper carries m_OnLineChangeDelegate,
        /// so it forwards only OnLineChange calls and their lLineData value.
        /// </summary>
        public void add_OnLineChange(_ISoundMixerEvents_OnLineChangeEventHandler newSink) {
            _ISoundMixerEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // The connection point is shared with control-change subscriptions, so whichever
                // event is added first triggers Init.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _ISoundMixerEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The delegate is assigned after the cookie, under the same lock that
                // remove_OnLineChange takes before it reads this field.
                sinkHelper.m_OnLineChangeDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Mirror of remove_OnControlChange, keyed on m_OnLineChangeDelegate. Example with helpers
        /// [A: line h1] only: removing h1 reads count 1, unadvises A, releases the connection point
        /// and nulls the list, so a later remove stops at the null check.
        /// </summary>
        public void remove_OnLineChange(_ISoundMixerEvents_OnLineChangeEventHandler eventSink) {
            int count;
            int index;
            _ISoundMixerEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    // Counts helpers of both events; the count of line helpers alone never decides
                    // the release.
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_ISoundMixerEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnLineChangeDelegate != null) 
                                        && sinkHelper.m_OnLineChangeDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise follows RemoveAt in the same locked block, so no other
                                // add or remove sees the helper listed but already disconnected.
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Casts container to IConnectionPointContainer, so an object that does not support that
        /// interface throws InvalidCastException here. No connection point is looked up yet; that
        /// waits for the first add.
        /// </summary>
        public _ISoundMixerEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Invokes the non-public instance Finalize that reflection finds by name on this type,
        /// then suppresses finalization so the garbage collector does not run it a second time.
        /// </summary>
        public void Dispose() {
            this.GetType().GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Forwards calls on the wave control's events interface to delegates. As with the mixer
    /// helper, the add method that creates an instance sets exactly one delegate field, and every
    /// other callback on that instance does nothing.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IWaveExCtrlEvents_SinkHelper : _IWaveExCtrlEvents {
        
        /// <summary>
        /// Set only by add_OnPlayDone and matched by remove_OnPlayDone.
        /// </summary>
        public _IWaveExCtrlEvents_OnPlayDoneEventHandler m_OnPlayDoneDelegate;
        
        /// <summary>
        /// Set only by add_OnRecordDone and matched by remove_OnRecordDone.
        /// </summary>
        public _IWaveExCtrlEvents_OnRecordDoneEventHandler m_OnRecordDoneDelegate;
        
        /// <summary>
        /// Set only by add_OnWaveInDataReady.
        /// </summary>
        public _IWaveExCtrlEvents_OnWaveInDataReadyEventHandler m_OnWaveInDataReadyDelegate;
        
        /// <summary>
        /// Set only by add_OnWaveOutRequestData.
        /// </summary>
        public _IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler m_OnWaveOutRequestDataDelegate;
        
        /// <summary>
        /// Set only by add_OnDebug; its target receives a string and an int.
        /// </summary>
        public _IWaveExCtrlEvents_OnDebugEventHandler m_OnDebugDelegate;
        
        /// <summary>
        /// Set only by add_OnRecordTimeOut.
        /// </summary>
        public _IWaveExCtrlEvents_OnRecordTimeOutEventHandler m_OnRecordTimeOutDelegate;
        
        /// <summary>
        /// Set only by add_OnConvertProgress; its target receives two ints.
        /// </summary>
        public _IWaveExCtrlEvents_OnConvertProgressEventHandler m_OnConvertProgressDelegate;
        
        /// <summary>
        /// Set only by add_OnPositionChange; its target receives two ints.
        /// </summary>
        public _IWaveExCtrlEvents_OnPositionChangeEventHandler m_OnPositionChangeDelegate;
        
        /// <summary>
        /// Set only by add_OnConvertStream; its target receives one int.
        /// </summary>
        public _IWaveExCtrlEvents_OnConvertStreamEventHandler m_OnConvertStreamDelegate;
        
        /// <summary>
        /// Cookie from Advise, used by every remove method of the provider to unadvise this helper.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// The source calls this on every advised helper, and only the helper holding a play-done
        /// delegate passes it on.
        /// </summary>
        public void OnPlayDone() {
            if ((this.m_OnPlayDoneDelegate != null)) {
                this.m_OnPlayDoneDelegate();
            }
        }
        
        public void OnRecordDone() {
            if ((this.m_OnRecordDoneDelegate != null)) {
                this.m_OnRecordDoneDelegate();
            }
        }
        
        /// <summary>
        /// Parameterless, so the handler gets no data here; any data must be fetched by other
        /// means.
        /// </summary>
        public void OnWaveInDataReady() {
            if ((this.m_OnWaveInDataReadyDelegate != null)) {
                this.m_OnWaveInDataReadyDelegate();
            }
        }
        
        public void OnWaveOutRequestData() {
            if ((this.m_OnWaveOutRequestDataDelegate != null)) {
                this.m_OnWaveOutRequestDataDelegate();
            }
        }
        
        /// <summary>
        /// Forwards what and status exactly as received from the source, including a null what.
        /// </summary>
        public void OnDebug(string what, int status) {
            if ((this.m_OnDebugDelegate != null)) {
                this.m_OnDebugDelegate(what, status);
            }
        }
        
        public void OnRecordTimeOut() {
            if ((this.m_OnRecordTimeOutDelegate != null)) {
                this.m_OnRecordTimeOutDelegate();
            }
        }
        
        /// <summary>
        /// The two values are forwarded in the order the source passes them, dest first, then src.
        /// </summary>
        public void OnConvertProgress(int hworddest, int hwordsrc) {
            if ((this.m_OnConvertProgressDelegate != null)) {
                this.m_OnConvertProgressDelegate(hworddest, hwordsrc);
            }
        }
        
        /// <summary>
        /// before and now reach the delegate in the same order; this code does not compare or check
        /// them.
        /// </summary>
        public void OnPositionChange(int before, int now) {
            if ((this.m_OnPositionChangeDelegate != null)) {
                this.m_OnPositionChangeDelegate(before, now);
            }
        }
        
        /// <summary>
        /// instreamsize is passed through unchanged.
        /// </summary>
        public void OnConvertStream(int instreamsize) {
            if ((this.m_OnConvertStreamDelegate != null)) {
                this.m_OnConvertStreamDelegate(instreamsize);
            }
        }
        
        /// <summary>
        /// Every delegate field starts null and the cookie at 0, so a helper that is never given a
        /// delegate ignores all events.
        /// </summary>
        internal _IWaveExCtrlEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnPlayDoneDelegate = null;
            this.m_OnRecordDoneDelegate = null;
            this.m_OnWaveInDataReadyDelegate = null;
            this.m_OnWaveOutRequestDataDelegate = null;
            this.m_OnDebugDelegate = null;
            this.m_OnRecordTimeOutDelegate = null;
            this.m_OnConvertProgressDelegate = null;
            this.m_OnPositionChangeDelegate = null;
            this.m_OnConvertStreamDelegate = null;
        }
    }
    
    internal sealed partial class _IWaveExCtrlEvents_EventProvider : _IWaveExCtrlEvents_Event, IDisposable {
        
        /// <summary>
        /// Source object for the wave control's events, cast in the constructor and read only by
        /// Init.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Helpers for all nine event kinds share this single list, in the order they were added.
        /// It is null before the first add and after the list empties.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// A single connection point serves every event of this provider; null means Init must run
        /// on the next add.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Same lookup as the mixer provider's Init but for the wave control's events interface.
        /// Recreating the list here discards nothing, since Init runs only while m_ConnectionPoint
        /// is null.
        /// </summary>
        private void Init() {
            IConnectionPoint pCP = null;
            // Interface ID bytes of the wave control's outgoing events interface.
            Guid tmp = new Guid(new byte[] {0x62,0x70,0x24,0x33,0xf,0xaa,0x2,0x43,0xaa,0x80,0x8b,0x3c,0x22,0x10,0xfa,0x2b});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes a play-completion handler through a dedicated helper whose
        /// m_OnPlayDoneDelegate is set. Every add method of this provider follows the same order
        /// under the lock on this: Init if needed, Advise, store the cookie and delegate, then add
        /// the helper to the list.
        /// </summary>
        public void add_OnPlayDone(_IWaveExCtrlEvents_OnPlayDoneEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                // m_ConnectionPoint is shared by all nine event kinds, so the first add of any
                // kind creates it and later adds of other kinds reuse it.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                // Each add opens a separate connection, so the source calls every listed helper on
                // each event and each helper filters by its one non-null delegate.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnPlayDoneDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Releases the first helper whose play-done delegate equals eventSink. The release test
        /// uses the total list size, not the number of play-done helpers. With helpers [A: play h1,
        /// B: debug h2], removing h1 keeps the connection point alive for B.
        /// </summary>
        public void remove_OnPlayDone(_IWaveExCtrlEvents_OnPlayDoneEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    // Sampled before RemoveAt; a count of 1 means the matched helper was the only
                    // one in the list.
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnPlayDoneDelegate != null) 
                                        && sinkHelper.m_OnPlayDoneDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Runs only when the list has just become empty. It releases the
                                // wrapper and nulls both fields, so a later add must call Init
                                // again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Registers a record-completion handler in its own helper. The delegate is stored after
        /// Advise, so the helper ignores any event raised while Advise is still in progress.
        /// </summary>
        public void add_OnRecordDone(_IWaveExCtrlEvents_OnRecordDoneEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnRecordDoneDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Looks for a record-done delegate equal to eventSink. Delegate.Equals compares method and
        /// target, so a newly created delegate for the same method and object removes the earlier
        /// subscription.
        /// </summary>
        public void remove_OnRecordDone(_IWaveExCtrlEvents_OnRecordDoneEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnRecordDoneDelegate != null) 
                                        && sinkHelper.m_OnRecordDoneDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Hooks the parameterless data-ready callback. If Advise throws, finally still releases
        /// the lock and nothing is listed. A connection point that Init found during this call
        /// stays set for the next add.
        /// </summary>
        public void add_OnWaveInDataReady(_IWaveExCtrlEvents_OnWaveInDataReadyEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnWaveInDataReadyDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// If eventSink was added twice, its two helpers sit at increasing indexes, and one call
        /// removes only the earlier one. The later helper keeps forwarding events.
        /// </summary>
        public void remove_OnWaveInDataReady(_IWaveExCtrlEvents_OnWaveInDataReadyEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnWaveInDataReadyDelegate != null) 
                                        && sinkHelper.m_OnWaveInDataReadyDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Attaches the request-data handler through a new helper. newSink is not checked, so a
        /// null handler yields a helper that forwards nothing and that no remove call can match,
        /// because remove skips null delegates.
        /// </summary>
        public void add_OnWaveOutRequestData(_IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnWaveOutRequestDataDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// With list [A: request h1], removing h1 reads count 1, removes A and unadvises its
        /// cookie. It then releases the connection point and nulls both fields, returning the
        /// provider to its constructed state.
        /// </summary>
        public void remove_OnWaveOutRequestData(_IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnWaveOutRequestDataDelegate != null) 
                                        && sinkHelper.m_OnWaveOutRequestDataDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes a handler that receives the source's what string and status int, passed
        /// through the helper's OnDebug exactly as given.
        /// </summary>
        public void add_OnDebug(_IWaveExCtrlEvents_OnDebugEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnDebugDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Returns silently when the list is null, which is the case before any add or after the
        /// last helper was removed. Nothing signals that eventSink was not found.
        /// </summary>
        public void remove_OnDebug(_IWaveExCtrlEvents_OnDebugEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnDebugDelegate != null) 
                                        && sinkHelper.m_OnDebugDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Hooks the record time-out callback. Calls from several threads are serialized by the
        /// monitor on this, which also guards the list that the remove methods change.
        /// </summary>
        public void add_OnRecordTimeOut(_IWaveExCtrlEvents_OnRecordTimeOutEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnRecordTimeOutDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Example with [A: debug h1, B: timeout h2, C: play h3]: removing h2 skips A, matches B at
        /// index 1, then removes and unadvises it. count was 3, so the loop breaks with A and C
        /// still advised.
        /// </summary>
        public void remove_OnRecordTimeOut(_IWaveExCtrlEvents_OnRecordTimeOutEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnRecordTimeOutDelegate != null) 
                                        && sinkHelper.m_OnRecordTimeOutDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Stores the conversion-progress handler, which later receives the two values the helper's
        /// OnConvertProgress forwards.
        /// </summary>
        public void add_OnConvertProgress(_IWaveExCtrlEvents_OnConvertProgressEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnConvertProgressDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// First-match search keyed on m_OnConvertProgressDelegate. count, not the number of
        /// progress helpers, decides whether the connection point is released.
        /// </summary>
        public void remove_OnConvertProgress(_IWaveExCtrlEvents_OnConvertProgressEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnConvertProgressDelegate != null) 
                                        && sinkHelper.m_OnConvertProgressDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Registers a position-change handler through its own connection. The cookie is written to
        /// the helper before the handler, and both before the helper enters the list.
        /// </summary>
        public void add_OnPositionChange(_IWaveExCtrlEvents_OnPositionChangeEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnPositionChangeDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Unadvises the first helper holding an equal position-change delegate. Helpers of other
        /// events and non-matching handlers are stepped over until index reaches count.
        /// </summary>
        public void remove_OnPositionChange(_IWaveExCtrlEvents_OnPositionChangeEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnPositionChangeDelegate != null) 
                                        && sinkHelper.m_OnPositionChangeDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Subscribes the stream-size handler. If this is the first add since the provider was
        /// created or emptied, Init queries the container before Advise.
        /// </summary>
        public void add_OnConvertStream(_IWaveExCtrlEvents_OnConvertStreamEventHandler newSink) {
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new _IWaveExCtrlEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnConvertStreamDelegate = newSink;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Removing the last subscription of any kind here releases the connection point shared
        /// with the other eight events; at that point no helper of any event remains listed.
        /// </summary>
        public void remove_OnConvertStream(_IWaveExCtrlEvents_OnConvertStreamEventHandler eventSink) {
            int count;
            int index;
            _IWaveExCtrlEvents_SinkHelper sinkHelper;
            bool lockTaken = false;
            try {
                System.Threading.Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if ((0 < count)) {
                        while (true) {
                            sinkHelper = ((_IWaveExCtrlEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((sinkHelper.m_OnConvertStreamDelegate != null) 
                                        && sinkHelper.m_OnConvertStreamDelegate.Equals(eventSink))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                            if ((index < count)) {
                                continue;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                if (lockTaken) {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// The cast runs at construction, so a source lacking IConnectionPointContainer fails here
        /// rather than on the first add. The lookup itself is deferred to Init.
        /// </summary>
        public _IWaveExCtrlEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Runs the Finalize method found by reflection on this type, then tells the garbage
        /// collector not to call it again.
        /// </summary>
        public void Dispose() {
            this.GetType().GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Values start at 1, so default(CHANNEL_OPTION), which is 0, matches none of the names.
    /// BOTH_CHANNELS, 3, equals LEFT_ONLY | RIGHT_ONLY numerically, but the enum has no Flags
    /// attribute.
    /// </summary>
    public enum CHANNEL_OPTION {
        
        LEFT_ONLY = 1,
        
        RIGHT_ONLY = 2,
        
        BOTH_CHANNELS = 3,
    }
    
    /// <summary>
    /// Imported COM collection of IMixerControl items. DefaultMember("Item") lets languages that
    /// honor it index the collection directly, and foreach goes through GetEnumerator.
    /// </summary>
    [Guid("3EB69BFF-21B3-43E4-8E1F-840482DEAD8F")]
    [DefaultMember("Item")]
    [TypeLibType((short)0x1040)]
    [ComImport()]
    public interface IEnumMixerControls : System.Collections.IEnumerable {
        
        /// <summary>
        /// Dispatch ID 0 marks Item as the value member. The index is marshaled as a VARIANT, so
        /// the COM object decides which index types it accepts.
        /// </summary>
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IMixerControl Item([In, MarshalAs(UnmanagedType.Struct)] object Index);
        
        /// <summary>
        /// Read through dispatch ID 2 on both the interface and its getter.
        /// </summary>
        [DispId(2)]
        int Count {
            [DispId(2)]
            get;
        }
        
        /// <summary>
        /// Dispatch ID -4 is the standard new-enumerator ID. The custom marshaler turns the COM
        /// enumerator into a .NET IEnumerator, and new hides IEnumerable.GetEnumerator with this
        /// mapped method.
        /// </summary>
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler" +
            ", CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [TypeLibFunc((short)(1))]
        new System.Collections.IEnumerator GetEnumerator();
    }
}
