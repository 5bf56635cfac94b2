/*
 * Ties the COM events of the wave control and the mixer to .NET events. WaveExCtrl and SoundMixer
 * each join a default interface with an event interface. Their CoClass attribute lets C# write new
 * WaveExCtrl() to create a WaveExCtrlClass. For each event interface, ComEventInterface names the
 * dispinterface the control raises and the provider type. A handler added or removed through the
 * event interface goes to that provider, whose explicit accessors forward it to the matching add_
 * or remove_ method.
 */
namespace WAVEEXCONTROLLib {
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass interface of the wave control: the default interface plus its events, created as
    /// WaveExCtrlClass.
    /// </summary>
    [ComImport, Guid("A56B53BD-C9A3-4C28-AF2A-7BB9DA97D2CF"), CoClass(typeof(WaveExCtrlClass))]
    public interface WaveExCtrl : IWaveExCtrl, _IWaveExCtrlEvents_Event {
    }

    /// <summary>
    /// Coclass interface of the mixer, created as SoundMixerClass.
    /// </summary>
    [ComImport, Guid("8B7F97FD-5A5F-4E2B-B181-791A28B7852E"), CoClass(typeof(SoundMixerClass))]
    public interface SoundMixer : ISoundMixer, _ISoundMixerEvents_Event {
    }

    /// <summary>
    /// One event per _IWaveExCtrlEvents method; _IWaveExCtrlEvents_EventProvider supplies them.
    /// </summary>
    [ComEventInterface(typeof(_IWaveExCtrlEvents), typeof(_IWaveExCtrlEvents_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IWaveExCtrlEvents_Event {
        /// <summary>
        /// Each handler type takes the same parameters, in the same order, as the
        /// _IWaveExCtrlEvents method of the same name. For example, OnPositionChange gets
        /// NewPosition then OldPosition, and OnConvertProgress gets nProgress then nProgressMax,
        /// all int.
        /// </summary>
        event _IWaveExCtrlEvents_OnPlayDoneEventHandler OnPlayDone;
        event _IWaveExCtrlEvents_OnRecordDoneEventHandler OnRecordDone;
        event _IWaveExCtrlEvents_OnWaveInDataReadyEventHandler OnWaveInDataReady;
        event _IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler OnWaveOutRequestData;
        event _IWaveExCtrlEvents_OnDebugEventHandler OnDebug;
        event _IWaveExCtrlEvents_OnRecordTimeOutEventHandler OnRecordTimeOut;
        event _IWaveExCtrlEvents_OnConvertProgressEventHandler OnConvertProgress;
        event _IWaveExCtrlEvents_OnPositionChangeEventHandler OnPositionChange;
        event _IWaveExCtrlEvents_OnConvertStreamEventHandler OnConvertStream;
    }

    /// <summary>
    /// One event per _ISoundMixerEvents method; _ISoundMixerEvents_EventProvider supplies them.
    /// </summary>
    [ComEventInterface(typeof(_ISoundMixerEvents), typeof(_ISoundMixerEvents_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _ISoundMixerEvents_Event {
        /// <summary>
        /// OnLineChange hands its handler the int LineID from _ISoundMixerEvents.OnLineChange,
        /// while OnControlChange carries no arguments.
        /// </summary>
        event _ISoundMixerEvents_OnControlChangeEventHandler OnControlChange;
        event _ISoundMixerEvents_OnLineChangeEventHandler OnLineChange;
    }

    /// <summary>
    /// The events of _IWaveExCtrlEvents_Event, each passed to the provider's add_/remove_ method.
    /// </summary>
    internal sealed partial class _IWaveExCtrlEvents_EventProvider {
        /// <summary>
        /// These are explicit interface implementations, so they can be reached only through an
        /// _IWaveExCtrlEvents_Event reference, not through the provider class itself. Here +=
        /// passes value to add_OnPlayDone and -= passes it to remove_OnPlayDone, and the other
        /// eight lines follow the same pattern under their own names.
        /// </summary>
        event _IWaveExCtrlEvents_OnPlayDoneEventHandler _IWaveExCtrlEvents_Event.OnPlayDone { add { this.add_OnPlayDone(value); } remove { this.remove_OnPlayDone(value); } }
        event _IWaveExCtrlEvents_OnRecordDoneEventHandler _IWaveExCtrlEvents_Event.OnRecordDone { add { this.add_OnRecordDone(value); } remove { this.remove_OnRecordDone(value); } }
        event _IWaveExCtrlEvents_OnWaveInDataReadyEventHandler _IWaveExCtrlEvents_Event.OnWaveInDataReady { add { this.add_OnWaveInDataReady(value); } remove { this.remove_OnWaveInDataReady(value); } }
        event _IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler _IWaveExCtrlEvents_Event.OnWaveOutRequestData { add { this.add_OnWaveOutRequestData(value); } remove { this.remove_OnWaveOutRequestData(value); } }
        event _IWaveExCtrlEvents_OnDebugEventHandler _IWaveExCtrlEvents_Event.OnDebug { add { this.add_OnDebug(value); } remove { this.remove_OnDebug(value); } }
        event _IWaveExCtrlEvents_OnRecordTimeOutEventHandler _IWaveExCtrlEvents_Event.OnRecordTimeOut { add { this.add_OnRecordTimeOut(value); } remove { this.remove_OnRecordTimeOut(value); } }
        event _IWaveExCtrlEvents_OnConvertProgressEventHandler _IWaveExCtrlEvents_Event.OnConvertProgress { add { this.add_OnConvertProgress(value); } remove { this.remove_OnConvertProgress(value); } }
        event _IWaveExCtrlEvents_OnPositionChangeEventHandler _IWaveExCtrlEvents_Event.OnPositionChange { add { this.add_OnPositionChange(value); } remove { this.remove_OnPositionChange(value); } }
        event _IWaveExCtrlEvents_OnConvertStreamEventHandler _IWaveExCtrlEvents_Event.OnConvertStream { add { this.add_OnConvertStream(value); } remove { this.remove_OnConvertStream(value); } }
    }

    /// <summary>
    /// The events of _ISoundMixerEvents_Event, each passed to the provider's add_/remove_ method.
    /// </summary>
    internal sealed partial class _ISoundMixerEvents_EventProvider {
        /// <summary>
        /// Same forwarding as the wave control's provider, for the mixer's two events: += goes to
        /// add_ and -= goes to remove_, reachable only through an _ISoundMixerEvents_Event
        /// reference.
        /// </summary>
        event _ISoundMixerEvents_OnControlChangeEventHandler _ISoundMixerEvents_Event.OnControlChange { add { this.add_OnControlChange(value); } remove { this.remove_OnControlChange(value); } }
        event _ISoundMixerEvents_OnLineChangeEventHandler _ISoundMixerEvents_Event.OnLineChange { add { this.add_OnLineChange(value); } remove { this.remove_OnLineChange(value); } }
    }
}
