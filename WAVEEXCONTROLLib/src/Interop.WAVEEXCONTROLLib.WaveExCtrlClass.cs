/*
 * Declares the COM-facing types of a wave audio control and its mixer for .NET. These are bit-flag
 * and code enums, two dispatch-only event interfaces with one delegate per event method, and
 * WaveExCtrlClass. WaveExCtrlClass has no C# bodies: each extern member is supplied by the
 * runtime's COM interop, and its DispId and MarshalAs attributes fix how each call and value
 * crosses to the control. Events travel the other way, with the control calling _IWaveExCtrlEvents
 * methods by DispId and the handlers receiving the same arguments through the matching delegate.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace WAVEEXCONTROLLib {
  //
  // Interop type library for WAVEEXCONTROLLib
  //

  public enum __MIDL___MIDL_itf_WaveExControl_0000_0001 {
    /// <summary>
    /// These are bit flags meant to be combined with OR, for example 1 | 2 = 3 for volume plus
    /// mute. The value 8 is not assigned here.
    /// </summary>
    CAN_VOLUME = 1,
    CAN_MUTE = 2,
    CAN_SELECT = 4,
    CAN_BALANCE = 16,
  }

  public enum __MIDL___MIDL_itf_WaveExControl_0000_0002 {
    LEFT_ONLY = 1,
    RIGHT_ONLY = 2,
    /// <summary>
    /// BOTH_CHANNELS equals LEFT_ONLY | RIGHT_ONLY (1 | 2 = 3).
    /// </summary>
    BOTH_CHANNELS = 3,
  }

  /// <summary>
  /// DST_UNDEFINED is 0, so an unassigned field or default value of this enum reads as
  /// DST_UNDEFINED rather than as one of the real destinations.
  /// </summary>
  public enum __MIDL___MIDL_itf_WaveExControl_0000_0003 {
    DST_UNDEFINED = 0,
    DST_DIGITAL = 1,
    DST_LINE = 2,
    DST_MONITOR = 3,
    DST_SPEAKERS = 4,
    DST_HEADPHONES = 5,
    DST_TELEPHONE = 6,
    DST_WAVEIN = 7,
    DST_VOICEIN = 8,
    /// <summary>
    /// Source codes start at 4096 (0x1000), so they never overlap the destination codes 0 to 8 in
    /// this shared enum.
    /// </summary>
    SRC_UNDEFINED = 4096,
    /// <summary>
    /// The source codes run without gaps from 4097, so subtracting 4096 gives 1 for SRC_DIGITAL up
    /// to 10 for SRC_ANALOG. This matches the run of DST_DIGITAL 1 to DST_VOICEIN 8 on the
    /// destination side.
    /// </summary>
    SRC_DIGITAL = 4097,
    SRC_LINE = 4098,
    SRC_MICROPHONE = 4099,
    SRC_SYNTHESIZER = 4100,
    SRC_COMPACTDISC = 4101,
    SRC_TELEPHONE = 4102,
    SRC_PCSPEAKER = 4103,
    SRC_WAVEOUT = 4104,
    SRC_AUXILIARY = 4105,
    SRC_ANALOG = 4106,
  }

  /// <summary>
  /// The PCM codes come in blocks of four per rate, ordered 8-bit mono, 8-bit stereo, 16-bit mono,
  /// 16-bit stereo. The rates are 8, 11, 12, 16, 22, 24, 32, 44 and 48 kHz, so a code is 4 + 4 *
  /// rate index + 2 for 16-bit + 1 for stereo. For 44 kHz 16-bit stereo that gives 4 + 4 * 7 + 2 +
  /// 1 = 35.
  /// </summary>
  public enum __MIDL___MIDL_itf_WaveExControl_0000_0004 {
    /// <summary>
    /// The numbers are the control's own format codes and start at 4. Keep them unchanged, since
    /// the control interprets the raw value.
    /// </summary>
    WF_PCM_8kHz8BitMono = 4,
    WF_PCM_8kHz8BitStereo = 5,
    WF_PCM_8kHz16BitMono = 6,
    WF_PCM_8kHz16BitStereo = 7,
    WF_PCM_11kHz8BitMono = 8,
    WF_PCM_11kHz8BitStereo = 9,
    WF_PCM_11kHz16BitMono = 10,
    WF_PCM_11kHz16BitStereo = 11,
    WF_PCM_12kHz8BitMono = 12,
    WF_PCM_12kHz8BitStereo = 13,
    WF_PCM_12kHz16BitMono = 14,
    WF_PCM_12kHz16BitStereo = 15,
    WF_PCM_16kHz8BitMono = 16,
    WF_PCM_16kHz8BitStereo = 17,
    WF_PCM_16kHz16BitMono = 18,
    WF_PCM_16kHz16BitStereo = 19,
    WF_PCM_22kHz8BitMono = 20,
    WF_PCM_22kHz8BitStereo = 21,
    WF_PCM_22kHz16BitMono = 22,
    WF_PCM_22kHz16BitStereo = 23,
    WF_PCM_24kHz8BitMono = 24,
    WF_PCM_24kHz8BitStereo = 25,
    WF_PCM_24kHz16BitMono = 26,
    WF_PCM_24kHz16BitStereo = 27,
    WF_PCM_32kHz8BitMono = 28,
    WF_PCM_32kHz8BitStereo = 29,
    WF_PCM_32kHz16BitMono = 30,
    WF_PCM_32kHz16BitStereo = 31,
    WF_PCM_44kHz8BitMono = 32,
    WF_PCM_44kHz8BitStereo = 33,
    WF_PCM_44kHz16BitMono = 34,
    WF_PCM_44kHz16BitStereo = 35,
    WF_PCM_48kHz8BitMono = 36,
    WF_PCM_48kHz8BitStereo = 37,
    WF_PCM_48kHz16BitMono = 38,
    WF_PCM_48kHz16BitStereo = 39,
    WF_TrueSpeech_8kHz1BitMono = 40,
    /// <summary>
    /// After PCM and the single TrueSpeech code, the A-law, u-law and ADPCM codes are mono/stereo
    /// pairs in rate order 8, 11, 22 and 44 kHz, with no 12, 16, 24, 32 or 48 kHz entries. So A-law
    /// 22 kHz stereo is 41 + 2 * 2 + 1 = 46.
    /// </summary>
    WF_CCITT_ALaw_8kHzMono = 41,
    WF_CCITT_ALaw_8kHzStereo = 42,
    WF_CCITT_ALaw_11kHzMono = 43,
    WF_CCITT_ALaw_11kHzStereo = 44,
    WF_CCITT_ALaw_22kHzMono = 45,
    WF_CCITT_ALaw_22kHzStereo = 46,
    WF_CCITT_ALaw_44kHzMono = 47,
    WF_CCITT_ALaw_44kHzStereo = 48,
    WF_CCITT_uLaw_8kHzMono = 49,
    WF_CCITT_uLaw_8kHzStereo = 50,
    WF_CCITT_uLaw_11kHzMono = 51,
    WF_CCITT_uLaw_11kHzStereo = 52,
    WF_CCITT_uLaw_22kHzMono = 53,
    WF_CCITT_uLaw_22kHzStereo = 54,
    WF_CCITT_uLaw_44kHzMono = 55,
    WF_CCITT_uLaw_44kHzStereo = 56,
    WF_ADPCM_8kHzMono = 57,
    WF_ADPCM_8kHzStereo = 58,
    WF_ADPCM_11kHzMono = 59,
    WF_ADPCM_11kHzStereo = 60,
    WF_ADPCM_22kHzMono = 61,
    WF_ADPCM_22kHzStereo = 62,
    WF_ADPCM_44kHzMono = 63,
    WF_ADPCM_44kHzStereo = 64,
    /// <summary>
    /// GSM 6.10 has only mono codes, one per rate from 8 to 44 kHz, so there is no stereo value to
    /// pass for it.
    /// </summary>
    WF_GSM610_8kHzMono = 65,
    WF_GSM610_11kHzMono = 66,
    WF_GSM610_22kHzMono = 67,
    WF_GSM610_44kHzMono = 68,
  }

  /// <summary>
  /// A dispatch-only event interface: the control raises events by DispId, so each DispId must
  /// match the control's type library. The order of declaration does not matter.
  /// </summary>
  [ComImport, Guid("33247062-AA0F-4302-AA80-8B3C2210FA2B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable)]
  public interface _IWaveExCtrlEvents {
    [DispId(9)]
    void OnConvertStream([In] int NumberDataAvailable);
    /// <summary>
    /// NewPosition comes before OldPosition, and the matching delegate keeps that order. A handler
    /// that reads them the other way round sees the movement reversed.
    /// </summary>
    [DispId(8)]
    void OnPositionChange([In] int NewPosition, [In] int OldPosition);
    /// <summary>
    /// A caller turning these into a percentage computes nProgress * 100 / nProgressMax, so 50 of
    /// 200 gives 25. It must check nProgressMax for 0 first, since int division by zero throws.
    /// </summary>
    [DispId(7)]
    void OnConvertProgress([In] int nProgress, [In] int nProgressMax);
    [DispId(6)]
    void OnRecordTimeOut();
    /// <summary>
    /// Message crosses as a BSTR and arrives as a .NET string; lRefCode is passed beside it as a
    /// plain int.
    /// </summary>
    [DispId(5)]
    void OnDebug([MarshalAs(UnmanagedType.BStr)] [In] string Message, [In] int lRefCode);
    [DispId(4)]
    void OnWaveOutRequestData();
    [DispId(3)]
    void OnWaveInDataReady();
    [DispId(2)]
    void OnRecordDone();
    [DispId(1)]
    void OnPlayDone();
  }

  /// <summary>
  /// Each delegate mirrors the parameter list of the matching event method in _IWaveExCtrlEvents,
  /// so a change there must be made here too.
  /// </summary>
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnConvertProgressEventHandler(int nProgress, int nProgressMax);
  /// <summary>
  /// ComVisible(false) keeps these delegates out of what this assembly exposes to COM, so they
  /// exist only for .NET handlers.
  /// </summary>
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnConvertStreamEventHandler(int NumberDataAvailable);
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnDebugEventHandler([MarshalAs(UnmanagedType.BStr)] string Message, int lRefCode);
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnPlayDoneEventHandler();
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnPositionChangeEventHandler(int NewPosition, int OldPosition);
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnRecordDoneEventHandler();
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnRecordTimeOutEventHandler();
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnWaveInDataReadyEventHandler();
  [ComVisible(false)]
  public delegate void _IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler();

  /// <summary>
  /// Same dispatch-only scheme as _IWaveExCtrlEvents. The mixer raises OnControlChange as DispId 1
  /// and OnLineChange as DispId 2, and only OnLineChange passes an argument.
  /// </summary>
  [ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), Guid("74CC986A-42A2-4C47-97E9-4BDD3E353F3C"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
  public interface _ISoundMixerEvents {
    [DispId(2)]
    void OnLineChange([In] int LineID);
    [DispId(1)]
    void OnControlChange();
  }

  /// <summary>
  /// These delegates mirror _ISoundMixerEvents one for one.
  /// </summary>
  [ComVisible(false)]
  public delegate void _ISoundMixerEvents_OnControlChangeEventHandler();
  [ComVisible(false)]
  public delegate void _ISoundMixerEvents_OnLineChangeEventHandler(int LineID);

  /// <summary>
  /// ComSourceInterfaces takes a list of full interface names ended by a double null. The name must
  /// match _IWaveExCtrlEvents exactly, or the event hookup will not find the source interface.
  /// </summary>
  [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("118060C4-995A-4033-8045-C3645F160F55"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("WAVEEXCONTROLLib._IWaveExCtrlEvents\0\0")]
  public class WaveExCtrlClass : IWaveExCtrl, WaveExCtrl, _IWaveExCtrlEvents_Event {
    /// <summary>
    /// -552 is the standard dispatch ID for an About box, so this member is fixed by convention
    /// rather than numbered with the others.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(-552)]
    public extern virtual void AboutBox();
    /// <summary>
    /// The DispId sits on the property and on each accessor with the same value, so renumbering a
    /// property means changing all three.
    /// </summary>
    [DispId(1)]
    public extern virtual int PlayBufferLength { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)] [param: In] set; }
    [DispId(2)]
    public extern virtual int RecordBufferLength { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)] [param: In] set; }
    [DispId(3)]
    public extern virtual string RecordFormatName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(4)]
    public extern virtual string RecordFormatID { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(5)]
    public extern virtual string WaveOutDevice { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(6)]
    public extern virtual string WaveInDevice { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    /// <summary>
    /// WaveOutNumDevs and WaveInNumDevs have only getters, so assigning either one does not
    /// compile.
    /// </summary>
    [DispId(7)]
    public extern virtual int WaveOutNumDevs { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(7)] get; }
    [DispId(8)]
    public extern virtual int WaveInNumDevs { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(8)] get; }
    /// <summary>
    /// The device is chosen by an int DeviceID, and the name comes back as a BSTR converted to a
    /// .NET string.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(9)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public extern virtual string WaveInGetDeviceName([In] int DeviceID);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(10)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public extern virtual string WaveOutGetDeviceName([In] int DeviceID);
    /// <summary>
    /// PlayStop and RecordStop carry DispIds 13 and 14 yet come before Record and Play with 11 and
    /// 12. Declaration order here does not matter, because each member names its own DispId.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(13)]
    public extern virtual void PlayStop();
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(14)]
    public extern virtual void RecordStop();
    /// <summary>
    /// When SaveFileName is omitted, the empty string from DefaultParameterValue is passed to the
    /// control.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(11)]
    public extern virtual bool Record([In] [Optional] [DefaultParameterValue("")] [MarshalAs(UnmanagedType.BStr)] string SaveFileName);
    /// <summary>
    /// Like Record, Play takes an optional empty-string default for OpenFileName, and returns the
    /// control's bool result.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(12)]
    public extern virtual bool Play([In] [Optional] [DefaultParameterValue("")] [MarshalAs(UnmanagedType.BStr)] string OpenFileName);
    /// <summary>
    /// MarshalAs Interface means the getter returns a COM interface pointer wrapped as IWaveFormat,
    /// a live object on the control's side rather than a copied structure.
    /// </summary>
    [DispId(15)]
    public extern virtual IWaveFormat PlaybackFormat { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    [DispId(16)]
    public extern virtual IWaveFormat RecordFormat { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    [DispId(17)]
    public extern virtual bool ReserveProp3 { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(17)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(17)] [param: In] set; }
    [DispId(18)]
    public extern virtual bool PlayPaused { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] [param: In] set; }
    [DispId(19)]
    public extern virtual bool RecordPaused { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(19)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(19)] [param: In] set; }
    [DispId(20)]
    public extern virtual int PlayVolume { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(20)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(20)] [param: In] set; }
    /// <summary>
    /// This getter returns the VARIANT converted by the runtime to whatever .NET type its contents
    /// map to, so callers should check the runtime type before casting.
    /// </summary>
    [DispId(21)]
    public extern virtual object WaveInBuffer { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(21)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    /// <summary>
    /// DispIds jump from 21 to 23. The numbers need not be contiguous; each only has to equal the
    /// control's own number.
    /// </summary>
    [DispId(23)]
    public extern virtual int WaveInDeviceID { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(23)] [param: In] set; }
    [DispId(24)]
    public extern virtual int WaveOutDeviceID { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(24)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(24)] [param: In] set; }
    [DispId(25)]
    public extern virtual string AboutUserName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(25)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(25)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(26)]
    public extern virtual string AboutLicenseKey { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(26)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(26)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(27)]
    public extern virtual string AboutLicenseType { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(27)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(27)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    /// <summary>
    /// UnmanagedType.Struct marshals the object as a VARIANT, so BufferData crosses as a variant
    /// rather than a typed array.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(28)]
    public extern virtual int SetWaveOutBuffer([MarshalAs(UnmanagedType.Struct)] [In] object BufferData, [In] int BufferSize);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(29)]
    public extern virtual bool ConvertFile([MarshalAs(UnmanagedType.BStr)] [In] string InputFileName, [MarshalAs(UnmanagedType.BStr)] [In] string OutputFileName);
    [DispId(30)]
    public extern virtual int RecordTimeOut { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(30)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(30)] [param: In] set; }
    /// <summary>
    /// FHidden only hides SetReDirect from type-library browsers; it stays public and callable from
    /// C#.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(31)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    public extern virtual void SetReDirect([In] int Receiver, [In] int pCBFun);
    [DispId(32)]
    public extern virtual object ControlInterface { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(32)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    [DispId(33)]
    public extern virtual int PlayTotalSamples { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(33)] get; }
    [DispId(34)]
    public extern virtual int PlayPosition { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(34)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(34)] [param: In] set; }
    /// <summary>
    /// phWnd is passed by reference, so the caller must supply a variable, and the control may
    /// replace its value before the call returns.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(35)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    public extern virtual void SetDestination([In] int Receiver, [In] int pCBFun, ref int phWnd);
    [DispId(36)]
    public extern virtual bool IsPlaying { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(36)] get; }
    [DispId(37)]
    public extern virtual bool IsRecording { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(37)] get; }
    /// <summary>
    /// Amplification is a float property, unlike PlayVolume, which is an int.
    /// </summary>
    [DispId(38)]
    public extern virtual float Amplification { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(38)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(38)] [param: In] set; }
    [DispId(39)]
    public extern virtual int ReserveProp1 { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(39)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(39)] [param: In] set; }
    [DispId(40)]
    public extern virtual int ReserveProp2 { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(40)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(40)] [param: In] set; }
    [DispId(41)]
    public extern virtual bool SynchronizeEvents { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(41)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(41)] [param: In] set; }
    [DispId(42)]
    public extern virtual string ReserveProp4 { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(42)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(42)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(43)]
    public extern virtual string PlayFormatID { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(43)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(43)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(44)]
    public extern virtual void ConvertStreamStart();
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(45)]
    public extern virtual void ConvertStreamEnd();
    /// <summary>
    /// RawData is marked In only, so whatever the control does to it is not copied back to the
    /// caller. That differs from ConvertStreamRead, whose RawData is In and Out by reference.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(46)]
    public extern virtual int ConvertStreamWrite([MarshalAs(UnmanagedType.Struct)] [In] object RawData, [In] int Offset, [In] int Count);
    /// <summary>
    /// RawData and Count are passed by reference so the control can write back into them. Read
    /// Count after the call instead of assuming it still holds the requested amount.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(47)]
    public extern virtual int ConvertStreamRead([MarshalAs(UnmanagedType.Struct)] [In] [Out] ref object RawData, [In] int Offset, [In] [Out] ref int Count);
    /// <summary>
    /// SrcFileList is a single string rather than an array, so the whole list crosses as one BSTR
    /// and the control splits it itself.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(48)]
    public extern virtual void CombineWaveFiles([MarshalAs(UnmanagedType.BStr)] [In] string OutputFile, [MarshalAs(UnmanagedType.BStr)] [In] string SrcFileList);
    /// <summary>
    /// AboutVersion and PlayFormatName use DispIds 51 and 52 after CombineWaveFiles at 48; only
    /// equality with the control's numbers matters, not the gap.
    /// </summary>
    [DispId(51)]
    public extern virtual string AboutVersion { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(51)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(51)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    [DispId(52)]
    public extern virtual string PlayFormatName { [MethodImpl(MethodImplOptions.InternalCall)] [DispId(52)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [DispId(52)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
    /// <summary>
    /// These extern events are wired by the runtime through the source interface named in
    /// ComSourceInterfaces. A handler added with += runs when the control raises the method with
    /// the matching DispId in _IWaveExCtrlEvents.
    /// </summary>
    public virtual extern event _IWaveExCtrlEvents_OnPlayDoneEventHandler OnPlayDone;
    public virtual extern event _IWaveExCtrlEvents_OnRecordDoneEventHandler OnRecordDone;
    public virtual extern event _IWaveExCtrlEvents_OnWaveInDataReadyEventHandler OnWaveInDataReady;
    public virtual extern event _IWaveExCtrlEvents_OnWaveOutRequestDataEventHandler OnWaveOutRequestData;
    public virtual extern event _IWaveExCtrlEvents_OnDebugEventHandler OnDebug;
    public virtual extern event _IWaveExCtrlEvents_OnRecordTimeOutEventHandler OnRecordTimeOut;
    public virtual extern event _IWaveExCtrlEvents_OnConvertProgressEventHandler OnConvertProgress;
    public virtual extern event _IWaveExCtrlEvents_OnPositionChangeEventHandler OnPositionChange;
    public virtual extern event _IWaveExCtrlEvents_OnConvertStreamEventHandler OnConvertStream;
  }

}
